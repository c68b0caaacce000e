' Handles the lookup combo boxes on the declaration form: three country combos, a license-type
' combo and a customer tax-number combo. Each list is filled on DropDown from a query whose
' display column joins a code and a name with " | ". Later handlers split the combo text on "|"
' and treat the first piece as the code. Leave validates the code and writes its name into the
' paired text box, and LostFocus repeats the lookup without validating. SelectedValueChanged and
' SelectionChangeCommitted refresh the name only while the text still holds a "|", and Enter in
' KeyUp becomes Tab so that moving on runs this work.
Imports System.Data.SqlClient
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For a typed or picked code, this validates it, refreshes the combo and fills the country
    ''' name. On an unknown code it warns, blanks both boxes and returns focus. For example, "TH |
    ''' Thailand" splits into "TH " and " Thailand". Only Validatecountry gets sx(0) trimmed and
    ''' upper-cased; the queries use it as it stands.
    ''' </summary>
    Private Sub cbPurchaseCountry_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry.Leave
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        ' Strings.Split returns a single empty element for empty text, so sx.Length is never zero
        ' here. The empty branch is the one that clears the name.
        sx = Strings.Split(Me.cbPurchaseCountry.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txPurchaseCountry.Text = ""
            Else

                ' Validation comes first, so an unknown code never reaches the combo refresh or
                ' the name lookup.
                If Not Validatecountry(Trim(UCase(sx(0)))) Then
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    ' Clearing both boxes leaves no stale name beside an empty code, and Select
                    ' puts focus back on the combo for a new entry.
                    cbPurchaseCountry.Text = ""
                    txPurchaseCountry.Text = ""
                    cbPurchaseCountry.Select()
                    Exit Sub
                End If
                ' Replace doubles each single quote so the code stays inside its SQL string
                ' literal; for example, O'B becomes O''B. This statement goes to Set_Dropdown2
                ' with CountryCode as both field arguments.
                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbPurchaseCountry, "CountryCode")
                ' The connection, dataset, table and row variables are not declared in these
                ' handlers, so every lookup in this class shares them. The connection is opened
                ' for this one query and closed after the rows are read.
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                ' Each row overwrites the name box, so the last row wins. With no rows, the box
                ' keeps whatever it held before.
                For Each dr In dt.Rows
                    txPurchaseCountry.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup but skips Validatecountry. A code that is found fills the name, and
    ''' a code that is not found leaves the box unchanged. When focus moves by keyboard or mouse,
    ''' WinForms raises Leave before LostFocus, so this runs after the Leave checks.
    ''' </summary>
    Private Sub cbPurchaseCountry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry.LostFocus
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txPurchaseCountry.Text = ""
            Else
                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbPurchaseCountry, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txPurchaseCountry.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the lookup only when the text holds at least one "|", as a picked entry like "TH |
    ''' Thailand" does (UBound 1). A bare typed code such as "TH" gives UBound 0 and is left to
    ''' Leave and LostFocus.
    ''' </summary>
    Private Sub cbPurchaseCountry_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry.SelectedValueChanged
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txPurchaseCountry.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Same guarded lookup as SelectedValueChanged, raised when the user commits a pick from the
    ''' list. If both events fire for one pick, the same name is simply written twice.
    ''' </summary>
    Private Sub cbPurchaseCountry_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry.SelectionChangeCommitted
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txPurchaseCountry.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' The list shows "code | name" through the show column and passes CountryCode as the value
    ''' field, ordered by code. The "tblFac" argument is passed as it stands.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry_Inv.DropDown
        Dim sSQL As String
        sSQL = " Select CountryCode,CountryCode +' | '+CountryName as show from tblCountry order by CountryCode"
        Set_Dropdown(sSQL, "tblFac", cbPurchaseCountry_Inv, "show", "CountryCode")
    End Sub

    ''' <summary>
    ''' Every key press on this combo is handed to DDLshowlist together with the key arguments.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchaseCountry_Inv.KeyDown
        DDLshowlist(cbPurchaseCountry_Inv, e)
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so focus moves to the next control and Leave and
    ''' LostFocus run the lookup. Setting Handled keeps the combo from processing Enter any further.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPurchaseCountry_Inv.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same Leave flow as the purchase-country combo, applied to the invoice pair
    ''' cbPurchaseCountry_Inv and txPurchaseCountry_Inv.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry_Inv.Leave
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txPurchaseCountry_Inv.Text = ""
            Else
                ' The code is trimmed and upper-cased only for this check; the queries below use
                ' sx(0) unchanged.
                If Not Validatecountry(Trim(UCase(sx(0)))) Then
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbPurchaseCountry_Inv.Text = ""
                    txPurchaseCountry_Inv.Text = ""
                    cbPurchaseCountry_Inv.Select()
                    Exit Sub
                End If
                ' Doubling quotes keeps the code inside the literal. The statement also drives the
                ' combo refresh through Set_Dropdown2.
                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbPurchaseCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                ' The last matching row sets the name, and no match leaves the previous name in
                ' place.
                For Each dr In dt.Rows
                    txPurchaseCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unvalidated repeat of the Leave lookup for the invoice purchase-country combo. Empty text
    ''' clears the name, and any other text refreshes the combo and looks the name up.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry_Inv.LostFocus
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txPurchaseCountry_Inv.Text = ""
            Else

                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbPurchaseCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txPurchaseCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The lookup runs only for list-style text containing "|". A typed code alone (UBound 0) is
    ''' skipped here.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry_Inv.SelectedValueChanged
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txPurchaseCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' A committed pick refreshes the invoice purchase-country name with the same guarded query as
    ''' SelectedValueChanged.
    ''' </summary>
    Private Sub cbPurchaseCountry_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPurchaseCountry_Inv.SelectionChangeCommitted
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbPurchaseCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txPurchaseCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' The origin-country list uses the same "code | name" display, CountryCode value and code
    ''' order as the purchase-country combos.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.DropDown
        Dim sSQL As String
        sSQL = " Select CountryCode,CountryCode +' | '+CountryName as show from tblCountry order by CountryCode"
        Set_Dropdown(sSQL, "tblFac", cbOriginCountry_Inv, "show", "CountryCode")
    End Sub

    ''' <summary>
    ''' Key presses go to DDLshowlist, as for the other combos.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOriginCountry_Inv.KeyDown
        DDLshowlist(cbOriginCountry_Inv, e)
    End Sub

    ''' <summary>
    ''' Enter becomes Tab so that leaving the combo runs the origin-country validation and lookup.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOriginCountry_Inv.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Blank text clears the origin name. An unknown code warns, clears both boxes and refocuses
    ''' the combo. A known code refreshes the combo and fills txOriginCountry_Inv.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.Leave
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbOriginCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txOriginCountry_Inv.Text = ""
            Else
                If Not Validatecountry(Trim(UCase(sx(0)))) Then
                    MessageBox.Show("ไม่พบประเทศนี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                    cbOriginCountry_Inv.Text = ""
                    txOriginCountry_Inv.Text = ""
                    cbOriginCountry_Inv.Select()
                    Exit Sub
                End If
                ' Single quotes are doubled so that a code like O'B becomes O''B inside the
                ' literal.
                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbOriginCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                ' The last row wins; when nothing matches, the origin name stays as it was.
                For Each dr In dt.Rows
                    txOriginCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as Leave without the Validatecountry check, so an unknown code just leaves the
    ''' name box untouched.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.LostFocus
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbOriginCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txOriginCountry_Inv.Text = ""
            Else

                sWhere = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "CountryCode", cbOriginCountry_Inv, "CountryCode")
                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
                dt = sSQLrec.Tables("tblCountry")
                For Each dr In dt.Rows
                    txOriginCountry_Inv.Text = dr("CountryName").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only text with a "|" separator triggers the origin-name lookup. For example, "JP | Japan"
    ''' gives UBound 1 and queries with "JP ".
    ''' </summary>
    Private Sub cbOriginCountry_Inv_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.SelectedValueChanged
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbOriginCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txOriginCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Commit from the list; same guarded lookup as SelectedValueChanged for the origin country.
    ''' </summary>
    Private Sub cbOriginCountry_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOriginCountry_Inv.SelectionChangeCommitted
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbOriginCountry_Inv.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblCountry where CountryCode = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "tblCountry", SqlConn)
            dt = sSQLrec.Tables("tblCountry")
            For Each dr In dt.Rows
                txOriginCountry_Inv.Text = dr("CountryName").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' License types are listed as "ID | type name", ordered by LicenseTypeID, with LicenseTypeID
    ''' as the value field.
    ''' </summary>
    Private Sub cbLicenseType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLicenseType.DropDown
        Dim sSQL As String
        sSQL = " Select LicenseTypeID,LicenseTypeID +' | '+LicenseType as show from tblLicenseType order by LicenseTypeID"
        Set_Dropdown(sSQL, "tblFac", cbLicenseType, "show", "LicenseTypeID")
    End Sub

    ''' <summary>
    ''' Key presses on the license combo are handed to DDLshowlist.
    ''' </summary>
    Private Sub cbLicenseType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbLicenseType.KeyDown
        DDLshowlist(cbLicenseType, e)
    End Sub

    ''' <summary>
    ''' Enter moves on with a Tab, which runs the license lookup and the enabling rules in Leave and
    ''' LostFocus.
    ''' </summary>
    Private Sub cbLicenseType_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbLicenseType.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' License IDs are not validated. The lookup fills txLicenseType, then the trimmed combo text
    ''' decides which loading and discharge controls are enabled.
    ''' </summary>
    Private Sub cbLicenseType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLicenseType.Leave
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(cbLicenseType.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txLicenseType.Text = ""
            Else
                sWhere = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "LicenseTypeID", cbLicenseType, "LicenseTypeID")

                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
                ' The dataset table is named LicenseTypeID here. The read below must use the same
                ' name, because Tables returns Nothing for an unknown name.
                sSQLrec = Conn.SelectDataset(sSQL, "LicenseTypeID", SqlConn)
                dt = sSQLrec.Tables("LicenseTypeID")
                For Each dr In dt.Rows
                    txLicenseType.Text = dr("LicenseType").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
            ' The test uses the whole trimmed text, so only text that is exactly "0" or "1" picks
            ' the first two branches. Text like "1 | name", or empty text, falls to the last
            ' branch.
            If Trim(cbLicenseType.Text) = "0" Then ' no condition
                ' For "0", the loading label, combo and box are disabled while label111 stays
                ' enabled.
                label110.Enabled = False
                cbLoading.Enabled = False
                txLoading.Enabled = False
                label111.Enabled = True
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            ElseIf Trim(cbLicenseType.Text) = "1" Then ' have condititon
                ' For "1", the loading controls are enabled and label111 is disabled.
                label110.Enabled = True
                cbLoading.Enabled = True
                txLoading.Enabled = True
                label111.Enabled = False
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            Else
                ' Any other text enables the loading controls and label111. The discharge combo
                ' and box are disabled in all three branches.
                label110.Enabled = True
                cbLoading.Enabled = True
                txLoading.Enabled = True
                label111.Enabled = True
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Leave lookup and enabling. Here label111 is disabled in every branch, whereas
    ''' Leave enables it for "0" and for other text. Because LostFocus follows Leave on a normal
    ''' focus change, these settings are the ones left in place.
    ''' </summary>
    Private Sub cbLicenseType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLicenseType.LostFocus
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(cbLicenseType.Text, "|")
        iUbound = UBound(sx)
        If sx.Length > 0 Then
            If sx(0) = "" Then
                txLicenseType.Text = ""
            Else
                sWhere = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
                Set_Dropdown2(sWhere, "LicenseTypeID", cbLicenseType, "LicenseTypeID")

                SqlConn = Conn.OpenConnection("")
                sSQL = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sSQL, "LicenseTypeID", SqlConn)
                dt = sSQLrec.Tables("LicenseTypeID")
                For Each dr In dt.Rows
                    txLicenseType.Text = dr("LicenseType").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
            ' For example, text "1" enables label110, cbLoading and txLoading. Text "2" or empty
            ' text does the same through the last branch, and only "0" disables them.
            If Trim(cbLicenseType.Text) = "0" Then
                label110.Enabled = False
                cbLoading.Enabled = False
                txLoading.Enabled = False
                label111.Enabled = False
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            ElseIf Trim(cbLicenseType.Text) = "1" Then
                label110.Enabled = True
                cbLoading.Enabled = True
                txLoading.Enabled = True
                label111.Enabled = False
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            Else
                label110.Enabled = True
                cbLoading.Enabled = True
                txLoading.Enabled = True
                label111.Enabled = False
                cbDischarge.Enabled = False
                txDischarge.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the license name only when the text holds a "|". Enabling is not touched here, so
    ''' Leave and LostFocus decide it.
    ''' </summary>
    Private Sub cbLicenseType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLicenseType.SelectedValueChanged
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbLicenseType.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "LicenseTypeID", SqlConn)
            dt = sSQLrec.Tables("LicenseTypeID")
            For Each dr In dt.Rows
                txLicenseType.Text = dr("LicenseType").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' A committed pick refreshes txLicenseType through the same guarded query. The loading and
    ''' discharge controls are left as they are.
    ''' </summary>
    Private Sub cbLicenseType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLicenseType.SelectionChangeCommitted
        Dim i As Integer
        Dim sWhere, sSQL As String
        Dim sx() As String
        Dim iUbound As Integer
        sWhere = ""
        sx = Strings.Split(Me.cbLicenseType.Text, "|")
        iUbound = UBound(sx)
        If UBound(sx) > 0 Then
            SqlConn = Conn.OpenConnection("")
            sSQL = " Select * from tblLicenseType where LicenseTypeID = '" & Replace(sx(0), "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "LicenseTypeID", SqlConn)
            dt = sSQLrec.Tables("LicenseTypeID")
            For Each dr In dt.Rows
                txLicenseType.Text = dr("LicenseType").ToString
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' With empty text, the list holds every customer, showing CustomerCode with Company_tax_no as
    ''' the value. Otherwise the tax-number filter is handed to SetCursorDDL with the base query,
    ''' and the list is then filled from the base query.
    ''' </summary>
    Private Sub txComTax_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txComTax.DropDown
        Dim sSQL As String = ""
        If txComTax.Text = "" Then
            sSQL = " Select CustomerCode as Show,Company_tax_no  from tblCustomer "
            Set_Dropdown(sSQL, "tblCustomer", txComTax, "Show", "Company_tax_no")
        Else
            sSQL = " Select CustomerCode as Show,Company_tax_no  from tblCustomer"
            Dim c As String = ""
            ' Quotes in the typed tax number are doubled so that it stays inside the WHERE
            ' literal. SetCursorDDL's return value is kept in c.
            c = SetCursorDDL(sSQL, "tblCustomer", " Where Company_tax_no = '" & Replace(txComTax.Text, "'", "''") & "'")
            Set_Dropdown(sSQL, "shipagent", txComTax, "Show", "Company_tax_no")
        End If
    End Sub

    ''' <summary>
    ''' Key presses on the tax-number combo go to DDLshowlist like the others.
    ''' </summary>
    Private Sub txComTax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComTax.KeyDown
        DDLshowlist(txComTax, e)
    End Sub

    ''' <summary>
    ''' Enter becomes Tab here too, and Handled stops the combo from acting on Enter itself.
    ''' </summary>
    Private Sub txComTax_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txComTax.KeyUp
        If Keys.Enter = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else
        End If
    End Sub

End Class
