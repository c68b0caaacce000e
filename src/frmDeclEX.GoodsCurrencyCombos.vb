' Drives the lookup combos on the invoice part of the declaration form: restricted goods, package
' unit, weight unit, invoice quantity unit and currency. Each DropDown handler fills its list from
' a query whose display column reads "code | name", and KeyDown plus an Enter-to-Tab KeyUp drive
' keyboard entry. Leave and LostFocus take the text before the first "|" as the code; restricted
' goods then fill a description box, while three unit combos check the code and clear it with a
' warning if it is not found. Pressing Tab or Enter in the currency combo looks up the rate valid
' on the arrival date and converts the FOB amount between the foreign and Bath boxes. The handlers
' share the form-level SqlConn, Conn, sSQLrec and dt, opening and closing the connection around
' each query.
Partial Public Class frmDeclEX
    Inherits Form

    Private Sub cbResGoods_Inv_DropDown(sender As Object, e As System.EventArgs) Handles cbResGoods_Inv.DropDown
        Dim SQL As String = ""
        ' The list only holds codes for the government chosen in cbGov, with its quotes doubled so
        ' the text stays inside the SQL literal. Each row's show column reads "code |
        ' description", which is the form the focus handlers below split on "|".
        SQL = " Select RestrictedGoodsCode,RestrictedGoodsCode +' | '+ RestrictedGoodsDesc as show from tblRestrictedGoods where GovCode = '" & Replace(cbGov.Text, "'", "''") & "' order by RestrictedGoodsCode"
        Set_Dropdown(SQL, "tblFac", cbResGoods_Inv, "show", "RestrictedGoodsCode")
    End Sub

    Private Sub cbResGoods_Inv_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbResGoods_Inv.KeyDown
        DDLshowlist(cbResGoods_Inv, e)
    End Sub

    Private Sub cbResGoods_Inv_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbResGoods_Inv.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Turning Enter into Tab moves focus to the next control, which fires this combo's
            ' Leave and LostFocus handlers and so their lookups.
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub cbResGoods_Inv_Leave(sender As Object, e As System.EventArgs) Handles cbResGoods_Inv.Leave
        Dim sSQL As String = ""

        ' Split gives one element for text without "|" and a single empty element for empty text,
        ' so Length > 0 always holds and the empty test below guards an empty box. "R01 | Arms"
        ' splits into "R01 " and " Arms"; the code part is used untrimmed in these queries.
        Dim strSplit() As String = Split(cbResGoods_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If strSplit.Length > 0 Then
            If Not (strSplit(0) = "") Then

                sSQL = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "' "
                ' The same code and government filter is passed to Set_Dropdown2 together with the
                ' code column name, before the description is read separately below.
                Set_Dropdown2(sSQL, "tblRestrictedGoods", cbResGoods_Inv, "RestrictedGoodsCode")

                ' The description is read through a second query on the shared connection, which
                ' is closed again after the loop.
                SqlConn = Conn.OpenConnection("")

                Dim sql As String = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sql, "tblRestrictedGoods", SqlConn)
                dt = sSQLrec.Tables("tblRestrictedGoods")
                ' When no row matches, the description is cleared. When several
                ' rows match, the last one wins.
                txResGoods_Inv.Text = ""
                For Each dr In dt.Rows
                    txResGoods_Inv.Text = dr.Item("RestrictedGoodsDesc").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Else
                ' A box with no code before "|" clears the description.
                txResGoods_Inv.Text = ""

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the same loss of focus as Leave and repeats its lookup. Unlike Leave it does not
    ''' blank the description first, so when no row matches, the description already in the box
    ''' stays.
    ''' </summary>
    Private Sub cbResGoods_Inv_LostFocus(sender As Object, e As System.EventArgs) Handles cbResGoods_Inv.LostFocus
        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbResGoods_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If strSplit.Length > 0 Then
            If Not (strSplit(0) = "") Then

                sSQL = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
                Set_Dropdown2(sSQL, "tblRestrictedGoods", cbResGoods_Inv, "RestrictedGoodsCode")

                SqlConn = Conn.OpenConnection("")

                Dim sql As String = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
                sSQLrec = Conn.SelectDataset(sql, "tblRestrictedGoods", SqlConn)
                dt = sSQLrec.Tables("tblRestrictedGoods")
                For Each dr In dt.Rows
                    txResGoods_Inv.Text = dr.Item("RestrictedGoodsDesc").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Else
                txResGoods_Inv.Text = ""

            End If
        End If
    End Sub

    ''' <summary>
    ''' UBound &gt; 0 only when the text contains "|", that is, when a list entry "code |
    ''' description" was chosen; a bare typed code is skipped here and left to the focus handlers.
    ''' </summary>
    Private Sub cbResGoods_Inv_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cbResGoods_Inv.SelectedValueChanged
        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbResGoods_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then

            SqlConn = Conn.OpenConnection("")

            Dim sql As String = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sql, "tblRestrictedGoods", SqlConn)
            dt = sSQLrec.Tables("tblRestrictedGoods")
            For Each dr In dt.Rows
                txResGoods_Inv.Text = dr.Item("RestrictedGoodsDesc").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If
    End Sub

    ''' <summary>
    ''' Runs the same lookup as SelectedValueChanged, so one committed selection can query the
    ''' description twice.
    ''' </summary>
    Private Sub cbResGoods_Inv_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cbResGoods_Inv.SelectionChangeCommitted
        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbResGoods_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then

            SqlConn = Conn.OpenConnection("")

            Dim sql As String = " Select * from tblRestrictedGoods where RestrictedGoodsCode = '" & Replace(strSplit(0), "'", "''") & "' and GovCode = '" & Replace(cbGov.Text, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(sql, "tblRestrictedGoods", SqlConn)
            dt = sSQLrec.Tables("tblRestrictedGoods")
            For Each dr In dt.Rows
                txResGoods_Inv.Text = dr.Item("RestrictedGoodsDesc").ToString
            Next
            Conn.CloseConnection(SqlConn)

        End If
    End Sub

    Private Sub cbPackageUnit_Inv_DropDown(sender As Object, e As System.EventArgs) Handles cbPackageUnit_Inv.DropDown
        Dim SQL As String = ""
        ' Only package units whose code is exactly two characters are offered.
        SQL = " Select UnitCode,UnitCode+' | '+UnitName as show from tblPackUnit where LEN(UnitCode) = 2 order by UnitCode"
        Set_Dropdown(SQL, "tblPackUnit", cbPackageUnit_Inv, "show", "UnitCode")
    End Sub

    Private Sub cbPackageUnit_Inv_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbPackageUnit_Inv.KeyDown
        DDLshowlist(cbPackageUnit_Inv, e)
    End Sub

    Private Sub cbWeightUnit_DropDown(sender As Object, e As System.EventArgs) Handles cbWeightUnit.DropDown
    End Sub

    Private Sub cbWeightUnit_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbWeightUnit.KeyDown
        DDLshowlist(cbWeightUnit, e)
    End Sub

    Private Sub cbInvoiceQuantityUnit_Inv_DropDown(sender As Object, e As System.EventArgs) Handles cbInvoiceQuantityUnit_Inv.DropDown
        Dim SQL As String = ""
        ' Every row of tblUnit is offered, with no filter.
        SQL = " Select UnitCode,UnitCode+' | '+UnitName as show from tblUnit order by UnitCode"
        Set_Dropdown(SQL, "tblUnit", cbInvoiceQuantityUnit_Inv, "show", "UnitCode")
    End Sub

    Private Sub cbInvoiceQuantityUnit_Inv_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbInvoiceQuantityUnit_Inv.KeyDown
        DDLshowlist(cbInvoiceQuantityUnit_Inv, e)
    End Sub

    Private Sub cbPackageUnit_Inv_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbPackageUnit_Inv.KeyUp
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub cbPackageUnit_Inv_Leave(sender As Object, e As System.EventArgs) Handles cbPackageUnit_Inv.Leave

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbPackageUnit_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        ' The lookup runs only for "code | name" text; Trim removes the space before "|", so "PK |
        ' Pack" queries UnitCode "PK".
        If UBound(strSplit) > 0 Then
            sSQL = " Select * from tblPackUnit where UnitCode = '" & Replace(Trim(strSplit(0)), "'", "''") & "'"
            Set_Dropdown2(sSQL, "tblPackUnit", cbPackageUnit_Inv, "UnitCode")
        End If
        ' Validation runs whether or not the text had a "|". On failure a warning is shown, the
        ' box is cleared and Select() returns focus to it, so the user cannot leave with a code
        ' that fails the check.
        If Validatepack(cbPackageUnit_Inv.Text) Then
        Else
            MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            cbPackageUnit_Inv.Text = ""
            cbPackageUnit_Inv.Select()
        End If

    End Sub

    ''' <summary>
    ''' Only the "code | name" reduction is repeated here; the warning and clearing happen in Leave
    ''' alone.
    ''' </summary>
    Private Sub cbPackageUnit_Inv_LostFocus(sender As Object, e As System.EventArgs) Handles cbPackageUnit_Inv.LostFocus

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbPackageUnit_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then
            sSQL = " Select * from tblPackUnit where UnitCode = '" & Replace(Trim(strSplit(0)), "'", "''") & "'"
            Set_Dropdown2(sSQL, "tblPackUnit", cbPackageUnit_Inv, "UnitCode")
        End If

    End Sub

    Private Sub cbWeightUnit_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbWeightUnit.KeyUp
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub cbWeightUnit_Leave(sender As Object, e As System.EventArgs) Handles cbWeightUnit.Leave

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbWeightUnit.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then
            ' The weight unit uses no query: the text is replaced by its trimmed code, so "KGM |
            ' Kilogram" becomes "KGM" before ValidateWT checks it.
            cbWeightUnit.Text = Trim(strSplit(0))
        End If

        If ValidateWT(cbWeightUnit.Text) Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            cbWeightUnit.Text = ""
            cbWeightUnit.Select()
        End If

    End Sub

    Private Sub cbWeightUnit_LostFocus(sender As Object, e As System.EventArgs) Handles cbWeightUnit.LostFocus

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbWeightUnit.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then
            ' Same reduction as in Leave, with no validation.
            cbWeightUnit.Text = Trim(strSplit(0))
        End If

    End Sub

    Private Sub cbInvoiceQuantityUnit_Inv_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cbInvoiceQuantityUnit_Inv.KeyUp
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub cbInvoiceQuantityUnit_Inv_Leave(sender As Object, e As EventArgs) Handles cbInvoiceQuantityUnit_Inv.Leave

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbInvoiceQuantityUnit_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then
            sSQL = " Select * from tblUnit where UnitCode = '" & Replace(Trim(strSplit(0)), "'", "''") & "'"
            Set_Dropdown2(sSQL, "tblUnit", cbInvoiceQuantityUnit_Inv, "UnitCode")
        End If

        ' A failed check shows a warning, empties the box and puts focus back on it.
        If ValidateUnit(cbInvoiceQuantityUnit_Inv.Text) Then
        Else
            MessageBox.Show("ไม่พบ Unit Code นี้ในระบบ กรุณาป้อนใหม่", "Warning!!")
            cbInvoiceQuantityUnit_Inv.Text = ""
            cbInvoiceQuantityUnit_Inv.Select()
        End If

    End Sub

    Private Sub cbInvoiceQuantityUnit_Inv_LostFocus(sender As Object, e As EventArgs) Handles cbInvoiceQuantityUnit_Inv.LostFocus

        Dim sSQL As String = ""

        Dim strSplit() As String = Split(cbInvoiceQuantityUnit_Inv.Text, "|")
        Dim Len As Integer = UBound(strSplit)
        If UBound(strSplit) > 0 Then
            sSQL = " Select * from tblUnit where UnitCode = '" & Replace(Trim(strSplit(0)), "'", "''") & "'"
            ' Repeats the Leave reduction of "code | name" to the trimmed code, without
            ' validation.
            Set_Dropdown2(sSQL, "tblUnit", cbInvoiceQuantityUnit_Inv, "UnitCode")
        End If

    End Sub

    Private Sub cbCurr_Inv_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.DropDown

        Dim SQL As String = ""

        ' License types "0", "4" and "7" read rates from tblCurrencyIM; any other text, an empty
        ' one included, reads tblCurrency. The KeyDown handler makes the same choice, so the list
        ' and the rate come from the same table.
        Select Case cbLicenseType.Text
            Case "0", "4", "7"
                ' A currency is listed only if one of its rows has StartDate at or before midnight
                ' of the arrival date and EndDate at or after it. The country name is joined on
                ' the first two characters of the currency code, and DISTINCT merges rows that
                ' would show the same entry.
                SQL = "select distinct cr.CurrencyCountryCode,cr.CurrencyCountryCode+' | '+co.CountryName as show from  tblCurrencyIM cr left outer join tblCountry co on substring(cr.CurrencyCountryCode,1,2) = co.CountryCode Where cr.StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and cr.EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
            Case Else
                SQL = "select distinct cr.CurrencyCountryCode,cr.CurrencyCountryCode+' | '+co.CountryName as show from  tblCurrency cr left outer join tblCountry co on substring(cr.CurrencyCountryCode,1,2) = co.CountryCode Where cr.StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and cr.EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
        End Select

        Set_Dropdown(SQL, "tblCurrency", cbCurr_Inv, "show", "CurrencyCountryCode")
    End Sub

    Private Sub cbCurr_Inv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurr_Inv.KeyDown
        DDLshowlist(cbCurr_Inv, e)

        ' The rate lookup and conversion run only when the key is Tab or Enter, after DDLshowlist
        ' has handled the key.
        If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter Then
            Dim Curr As String = ""
            Dim sSQL As String = ""
            Dim dSetData As New DataSet
            Dim dTable As New DataTable

            If Not cbCurr_Inv.Text = "" Then
                Dim strSplit() As String = Split(cbCurr_Inv.Text, "|")
                Dim Len As Integer = UBound(strSplit)
                If strSplit.Length > 0 Then
                    If strSplit(0) = "" Then

                    Else
                        ' The code before "|" is used untrimmed, as in the restricted goods
                        ' handlers.
                        Curr = strSplit(0)

                        Try
                            SqlConn = Conn.OpenConnection("")

                            Select Case cbLicenseType.Text
                                Case "0", "4", "7"
                                    sSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & Replace(Curr, "'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                                Case Else
                                    sSQL = "select * from  tblCurrency Where CurrencyCountryCode = '" & Replace(Curr, "'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                            End Select

                            Dim bCurr, bBath As Decimal

                            ' The result table is named "tblCurrency" whichever table was queried,
                            ' and is read back by that same name.
                            dSetData = Conn.SelectDataset(sSQL, "tblCurrency", SqlConn)
                            dTable = dSetData.Tables("tblCurrency")
                            ' If several rows match, the last one wins. With no rows both values
                            ' stay 0.
                            For Each dr As DataRow In dTable.Rows
                                bCurr = CDec(dr.Item("BaseCurrency").ToString)
                                bBath = CDec(dr.Item("BathCurrency").ToString)
                            Next


                            ' The foreign FOB amount takes priority: when both boxes are filled,
                            ' the Bath amount is recomputed from the foreign one.
                            If Not txFOBForeign_Inv.Text = "" Then
                                txRate_Inv.Text = bBath
                                txbase_Inv.Text = bCurr

                                ' Foreign to Bath is amount times BathCurrency divided by
                                ' BaseCurrency: 100 with rate 35.5 per base 1 gives 3550, shown as
                                ' "3,550.00". The foreign amount is rewritten as "100.00". A zero
                                ' BaseCurrency raises a division error here, which the Catch
                                ' handles.
                                Dim FOB_TH As Decimal = CDec(txFOBForeign_Inv.Text) * bBath / bCurr
                                txFOBBath_Inv.Text = FOB_TH.ToString("##,##0.00")
                                txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,##0.00")
                            ElseIf Not txFOBBath_Inv.Text = "" Then
                                txRate_Inv.Text = bBath
                                txbase_Inv.Text = bCurr

                                ' The reverse direction: 3550 times 1 divided by 35.5 gives 100,
                                ' shown as "100.00". A zero BathCurrency fails here and goes to
                                ' the Catch.
                                Dim FOB_FOREIGN As Decimal = CDec(txFOBBath_Inv.Text) * bCurr / bBath
                                txFOBForeign_Inv.Text = FOB_FOREIGN.ToString("##,##0.00")
                                txFOBBath_Inv.Text = CDec(txFOBBath_Inv.Text).ToString("##,##0.00")
                            Else
                                ' With neither amount entered nothing is divided, so the rate and
                                ' base are shown even when no row matched and both are 0, and both
                                ' amounts reset to "0.00".
                                txRate_Inv.Text = bBath
                                txbase_Inv.Text = bCurr
                                txFOBBath_Inv.Text = "0.00"
                                txFOBForeign_Inv.Text = "0.00"
                            End If

                            ' The connection is closed on the success path here, and on the
                            ' failure path inside the Catch.
                            Conn.CloseConnection(SqlConn)
                        Catch ex As Exception
                            ' Any failure (no rate row, non-numeric value text, database error)
                            ' ends here. The connection is still closed, the rate boxes are
                            ' cleared and a message is shown.
                            Conn.CloseConnection(SqlConn)
                            txRate_Inv.Text = ""
                            txbase_Inv.Text = ""
                            MessageBox.Show("Exchange rate could not be calculated: " & ex.Message, "Warning!!")

                        End Try

                    End If

                End If
            End If
        End If
    End Sub

    Private Sub cbCurr_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCurr_Inv.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter becomes Tab so focus moves on. This is separate from the KeyDown handler,
            ' which has already run the rate lookup for the same Enter press.
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

End Class
