' Fills country and customs-office combo boxes on the declaration form and puts the name that
' matches the chosen or typed code into the text box paired with each combo. The DropDown handlers
' load rows shown as "code | name". The lookup handlers split the combo text on "|", take the part
' before the bar as the code, and read the name from tblCountry or from tblCtrlAgentPort;
' tblCtrlAgentPort is also filtered by the text of cbGov. Every lookup uses the shared
' modGParam.SqlConn and the sSQLrec, dt and dr fields, and opens and closes the connection inside
' the same handler. Pressing Enter in a combo sends Tab, which moves focus away and so fires the
' Leave and LostFocus lookups.
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

#Region "combobox_textbox_code_in_combobox"


#Region "ประเทศ Destination"
    Private Sub cbDestinationCountry_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestinationCountry.DropDown
        ' The show column joins code and name with " | ", for example "TH | Thailand". The lookup
        ' handlers rely on this bar to recover the code from the combo text.
        Dim sSQL As String = " Select CountryCode,CountryCode +' | '+CountryName as show from tblCountry order by CountryCode"
        ' Runs every time the list opens, with show as the display column and CountryCode as the
        ' value column.
        Set_Dropdown(sSQL, "tblFac", cbDestinationCountry, "show", "CountryCode")

    End Sub

    Private Sub cbDestinationCountry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDestinationCountry.KeyDown
        DDLshowlist(cbDestinationCountry, e)
    End Sub

    Private Sub cbDestinationCountry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDestinationCountry.KeyUp
        'Auto Tab when enter key
        If Keys.Return = e.KeyCode Then
            ' Tab moves focus to the next control, which raises Leave and LostFocus and so runs
            ' the validation and name lookup below. The key is then marked as handled.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub
    Private Sub cbDestinationCountry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestinationCountry.Leave
        Dim strSQL As String = ""
        Dim Arr() As String
        ' "TH | Thailand" splits into "TH " and " Thailand", and a bare typed "TH" gives one
        ' element. Arr(0) keeps any space that stood before the bar.
        Arr = Split(cbDestinationCountry.Text, "|")
        Dim x As Integer = UBound(Arr)
        ' Split on empty text still returns one empty element, so the next test is the one that
        ' catches blank input and clears the name box.
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then

                ' The validation call gets a trimmed, upper-cased code, but the queries below use
                ' Arr(0) exactly as typed.
                Dim Chksql As Boolean = Validatecountry(Trim(UCase(Arr(0))))
                If Chksql = True Then
                Else
                    ' An unknown code empties both the combo and the name box and puts focus back
                    ' on the combo. Exit Sub then skips the lookup entirely.
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbDestinationCountry.Text = ""
                    txDestinationCountry.Text = ""
                    cbDestinationCountry.Select()
                    Exit Sub
                End If

                ' Single quotes are doubled so that a code containing an apostrophe stays inside
                ' the SQL string literal.
                strSQL = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "CountryCode", cbDestinationCountry, "CountryCode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCountry", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                ' If several rows match, the last CountryName wins. If none match, the name box
                ' keeps its previous text.
                For Each dr In dt.Rows
                    txDestinationCountry.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txDestinationCountry.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the Leave lookup without the Validatecountry check. Both events fire when focus
    ''' leaves, so the query runs twice for each exit.
    ''' </summary>
    Private Sub cbDestinationCountry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestinationCountry.LostFocus
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbDestinationCountry.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                strSQL = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "CountryCode", cbDestinationCountry, "CountryCode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCountry", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txDestinationCountry.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txDestinationCountry.Text = ""
            End If
        End If
    End Sub
    Private Sub cbDestinationCountry_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestinationCountry.SelectedValueChanged
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbDestinationCountry.Text, "|")
        Dim x As Integer = UBound(Arr)
        ' Requires at least one bar (UBound > 0), so only the "code | name" form of a list item is
        ' looked up. "TH | Thailand" gives UBound 1 and queries "TH ", while a bare "TH" gives
        ' UBound 0 and does nothing, leaving it to Leave and LostFocus.
        If UBound(Arr) > 0 Then
            modGParam.SqlConn = Conn.OpenConnection("")
            Dim SQLstr = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(SQLstr, "tblCountry", modGParam.SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txDestinationCountry.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' The same lookup as SelectedValueChanged, raised when the user commits a choice from the
    ''' list. Both handlers can therefore run for one pick.
    ''' </summary>
    Private Sub cbDestinationCountry_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDestinationCountry.SelectionChangeCommitted
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbDestinationCountry.Text, "|")
        Dim x As Integer = UBound(Arr)
        If UBound(Arr) > 0 Then
            modGParam.SqlConn = Conn.OpenConnection("")
            Dim SQLstr = " Select * from tblCountry where CountryCode = '" & Arr(0).Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(SQLstr, "tblCountry", modGParam.SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txDestinationCountry.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub
#End Region
#Region "ประเทศ Purchase"
    ''' <summary>
    ''' The purchase country combo only loads its list and handles keys here. None of these handlers
    ''' fills a name box for it.
    ''' </summary>
    Private Sub cbPurchaseCountry_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry.DropDown
        Dim sSQL As String = " Select CountryCode,CountryCode +' | '+CountryName as show from tblCountry order by CountryCode"
        Set_Dropdown(sSQL, "tblFac", cbPurchaseCountry, "show", "CountryCode")

    End Sub

    Private Sub cbPurchaseCountry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchaseCountry.KeyDown
        DDLshowlist(cbPurchaseCountry, e)
    End Sub

    Private Sub cbPurchaseCountry_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchaseCountry.KeyUp
        'Auto Tab when enter key
        If Keys.Return = e.KeyCode Then
            ' Enter becomes Tab, as in the destination country combo.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub
#End Region

#Region "Office Code Destination"
    Private Sub cbCtrlOfficeCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCtrlOfficeCode.KeyUp
        'Auto Tab when enter key
        If Keys.Return = e.KeyCode Then
            ' Moving on with Tab fires the Leave and LostFocus lookups for the control office.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub
    ''' <summary>
    ''' The office code's name comes from FName in tblCtrlAgentPort. There is no existence check
    ''' here: an unknown code or GovCode pair simply leaves txCtrlOfficeCode empty.
    ''' </summary>
    Private Sub cbCtrlOfficeCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCtrlOfficeCode.Leave

        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbCtrlOfficeCode.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                ' The port code is matched together with the current cbGov text. The same Portcode
                ' can therefore give a different FName, or none, under another GovCode.
                strSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "Portcode", cbCtrlOfficeCode, "Portcode")
                ' Only this handler clears the name box before querying. The LostFocus and
                ' selection handlers keep the old name when no row matches.
                txCtrlOfficeCode.Text = ""

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                ' When several rows share the Portcode and GovCode, the last FName read is kept.
                For Each dr In dt.Rows
                    txCtrlOfficeCode.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txCtrlOfficeCode.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' The same lookup as Leave, but txCtrlOfficeCode is not cleared first. A code with no matching
    ''' row keeps whatever the box already shows.
    ''' </summary>
    Private Sub cbCtrlOfficeCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCtrlOfficeCode.LostFocus
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbCtrlOfficeCode.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                strSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "Portcode", cbCtrlOfficeCode, "Portcode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txCtrlOfficeCode.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txCtrlOfficeCode.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Arr.Length is always at least 1 after Split, so this runs even for empty text. No check for
    ''' an empty Arr(0) is made here, so empty text queries Portcode = ''.
    ''' </summary>
    Private Sub cbCtrlOfficeCode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCtrlOfficeCode.SelectedValueChanged
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbCtrlOfficeCode.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            ' Any failure while opening, querying or reading lands in Catch. Catch closes the
            ' shared connection and otherwise ignores the error, leaving txCtrlOfficeCode as it
            ' was.
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txCtrlOfficeCode.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Repeats the SelectedValueChanged lookup when the user commits a list choice, with the same
    ''' error handling.
    ''' </summary>
    Private Sub cbCtrlOfficeCode_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCtrlOfficeCode.SelectionChangeCommitted
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbCtrlOfficeCode.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txCtrlOfficeCode.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
#End Region

#Region "Office Code Release for Free circulation"
    Private Sub cbARelease_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbARelease.KeyUp
        'Auto Tab when enter key
        If Keys.Return = e.KeyCode Then
            ' Enter moves to the next field, which triggers the release-office lookups through
            ' Leave and LostFocus.
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub
    ''' <summary>
    ''' Writes FName for the Portcode and cbGov pair into txARelease. The box is not cleared first,
    ''' so an unmatched code leaves the earlier name in place; empty text clears it.
    ''' </summary>
    Private Sub cbARelease_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbARelease.Leave

        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbARelease.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                ' Quotes are doubled in both the code and the cbGov text before they are embedded
                ' in the SQL.
                strSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "Portcode", cbARelease, "Portcode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txARelease.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txARelease.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Repeats the Leave lookup. Both events fire when focus leaves, so the query runs twice.
    ''' </summary>
    Private Sub cbARelease_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbARelease.LostFocus
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbARelease.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                strSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "Portcode", cbARelease, "Portcode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txARelease.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txARelease.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs for any text, including empty text, because Split always yields at least one element.
    ''' Errors only close the connection and leave txARelease unchanged.
    ''' </summary>
    Private Sub cbARelease_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbARelease.SelectedValueChanged
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbARelease.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txARelease.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' The same lookup raised when a list choice is committed, so it can run together with
    ''' SelectedValueChanged.
    ''' </summary>
    Private Sub cbARelease_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbARelease.SelectionChangeCommitted
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbARelease.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txARelease.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
#End Region

#Region "Office Code Discharge of Inbound T1"
    ''' <summary>
    ''' This combo has no Leave or KeyUp handler here, so only LostFocus resolves a typed code into
    ''' txADischarge. Empty text clears the box.
    ''' </summary>
    Private Sub cbADischarge_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbADischarge.LostFocus
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbADischarge.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            If Arr(0) <> "" Then
                ' As in the other office lookups, Portcode is paired with the current cbGov text.
                strSQL = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                Set_Dropdown2(strSQL, "Portcode", cbADischarge, "Portcode")

                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"
                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txADischarge.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Else
                txADischarge.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' For text such as "P01 | Name", Arr(0) is "P01 " with its trailing space, and that value is
    ''' sent as the Portcode. Failures close the connection and are ignored.
    ''' </summary>
    Private Sub cbADischarge_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbADischarge.SelectedValueChanged
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbADischarge.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"

                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txADischarge.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Repeats the lookup for a committed list choice. With no matching row, txADischarge keeps its
    ''' current text.
    ''' </summary>
    Private Sub cbADischarge_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbADischarge.SelectionChangeCommitted
        Dim strSQL As String = ""
        Dim Arr() As String
        Arr = Split(cbADischarge.Text, "|")
        Dim x As Integer = UBound(Arr)
        If Arr.Length > 0 Then
            Try
                modGParam.SqlConn = Conn.OpenConnection("")
                Dim SQLstr = " Select * from tblCtrlAgentPort where Portcode = '" & Arr(0).Replace("'", "''") & "' and GovCode = '" & cbGov.Text.Replace("'", "''") & "'"

                sSQLrec = Conn.SelectDataset(SQLstr, "tblCtrlAgentPort", modGParam.SqlConn)
                dt = sSQLrec.Tables("tblCtrlAgentPort")
                For Each dr In dt.Rows
                    txADischarge.Text = dr("FName").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)
            Catch ex As Exception
                Conn.CloseConnection(modGParam.SqlConn)
            End Try

        End If
    End Sub
#End Region
#End Region
End Class
