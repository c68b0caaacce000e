' Keeps an invoice's foreign-currency FOB amount and its baht FOB amount in step, using the
' exchange rate for the chosen currency on the arrival date. Each handler reads the currency code
' from cbCurr_Inv and picks tblCurrencyIM or tblCurrency by cbLicenseType. It then opens the
' form-level SqlConn through Conn and takes BaseCurrency and BathCurrency from the matching row.
' It writes both values into txbase_Inv and txRate_Inv and converts whichever amount box drives
' the calculation. Pressing Enter in an amount box sends Tab, so focus moves on and the LostFocus
' recalculation runs.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

#Region "Event Combobox Currency"
    ''' <summary>
    ''' Runs when focus leaves the currency box. This is the only handler that checks the code with
    ''' a validation call before the lookup. WinForms raises Leave before LostFocus, so if this
    ''' clears the text, cbCurr_Inv_LostFocus then finds it empty and does nothing.
    ''' </summary>
    Private Sub cbCurr_Inv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.Leave
        Dim rate As Decimal
        Dim baseCurr As Decimal
        Dim bathcurr As Decimal
        Dim txValue As Decimal
        Dim strSQL As String = ""
        Dim i As Integer
        Dim RowA As DataRow
        Dim dsTariff As New DataSet
        Dim dtTariff As New DataTable
        Dim currencyName As String = ""
        Dim FOBForeign As String
        If cbCurr_Inv.Text <> "" Then
            ' Item text may hold the code followed by "|" and more text; only the part before the
            ' first "|" is used as the currency code.
            Dim AllDescHS() As String = Split(cbCurr_Inv.Text, "|")
            Dim AscDesc As Integer = UBound(AllDescHS)
            If AllDescHS.Length > 0 Then
                Dim strCurCode As String = AllDescHS(0)
                If strCurCode = "" Then
                    Exit Sub
                End If
                ' Writing the bare code back into the box lets the two amount LostFocus handlers
                ' use cbCurr_Inv.Text directly as the code, without splitting it again.
                cbCurr_Inv.Text = AllDescHS(0)

                currencyName = AllDescHS(0)

                Try
                    SqlConn = Me.Conn.OpenConnection("")

                    ' License type texts "0", "4" and "7" read rates from tblCurrencyIM; every
                    ' other value, including empty, reads from tblCurrency.
                    Select Case Me.cbLicenseType.Text
                        Case "0", "4", "7"

                            If ValidatecurrencyIM(currencyName) = True Then


                            Else
                                ' On an unknown code the box is cleared and gets focus back, and
                                ' the connection is closed before the early exit, because the Try
                                ' block's normal close is skipped.
                                MessageBox.Show("ไม่พบ Currency Code นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                                cbCurr_Inv.Text = ""
                                cbCurr_Inv.Select()
                                Me.Conn.CloseConnection(SqlConn)
                                Exit Sub
                            End If
                            ' Picks the rate row whose StartDate to EndDate range covers the
                            ' arrival date at midnight, so the rate follows dtpArrival rather than
                            ' today's date.
                            strSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                        Case Else
                            If Validatecurrency(currencyName) = True Then

                            Else
                                MessageBox.Show("ไม่พบ Currency Code นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                                cbCurr_Inv.Text = ""
                                cbCurr_Inv.Select()
                                Me.Conn.CloseConnection(SqlConn)
                                Exit Sub
                            End If

                            strSQL = "select * from  tblCurrency Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"

                    End Select



                    ' The result table is always named "tblCurrency", even when tblCurrencyIM is
                    ' queried, so the lookup by that name works for both branches.
                    dsTariff = Me.Conn.SelectDataset(strSQL, "tblCurrency", SqlConn)
                    dtTariff = dsTariff.Tables("tblCurrency")


                    ' If several rows match, the last one's values win. If none match, both values
                    ' stay zero, and the division below then throws, which lands in the Catch.
                    For Each RowA In dtTariff.Rows
                        baseCurr = CDec(RowA("BaseCurrency").ToString())
                        bathcurr = CDec(RowA("BathCurrency").ToString())
                    Next

                    ' When both amounts are filled in, the foreign amount takes precedence and the
                    ' baht amount is recomputed from it.
                    If txFOBForeign_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        ' The baht value is the foreign amount times BathCurrency divided by
                        ' BaseCurrency. For example, 100 with BathCurrency 35.5 and BaseCurrency 1
                        ' gives 3550, and 1000 with 30 per base 100 gives 300.
                        txValue = (CDec(txFOBForeign_Inv.Text) * bathcurr) / baseCurr


                        ' "##,##0.00" adds thousands grouping and two decimals, so 3550 is shown
                        ' as "3,550.00"; the source box is reformatted the same way.
                        txFOBBath_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,##0.00")

                    ElseIf txFOBBath_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        ' This is the inverse conversion: the baht amount times BaseCurrency
                        ' divided by BathCurrency. For example, 3550 with 35.5 per 1 gives 100.00.
                        txValue = (CDec(txFOBBath_Inv.Text) * baseCurr) / bathcurr

                        txFOBForeign_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBBath_Inv.Text = CDec(txFOBBath_Inv.Text).ToString("##,##0.00")

                    Else
                        ' With neither amount entered, only the rate fields are filled and both
                        ' amounts are set to "0.00".
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)
                        txFOBBath_Inv.Text = "0.00"
                        txFOBForeign_Inv.Text = "0.00"
                    End If

                    Me.Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    ' Errors from the query, from CDec on non-numeric text, or from dividing by a
                    ' zero rate end up here. The connection is closed and no message is shown, so
                    ' the rate boxes may already hold new values while the amounts keep their old
                    ' ones.
                    Me.Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            End If
        End If


    End Sub
    ''' <summary>
    ''' Repeats the Leave lookup and conversion without validating the code. When Leave has just
    ''' cleared an invalid code, the empty-text check makes this handler a no-op.
    ''' </summary>
    Private Sub cbCurr_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.LostFocus
        Dim rate As Decimal
        Dim baseCurr As Decimal
        Dim bathcurr As Decimal
        Dim txValue As Decimal
        Dim strSQL As String = ""
        Dim i As Integer
        Dim RowA As DataRow
        Dim dsTariff As New DataSet
        Dim dtTariff As New DataTable
        Dim currencyName As String = ""
        Dim FOBForeign As String


        If cbCurr_Inv.Text <> "" Then
            Dim AllDescHS() As String = Split(cbCurr_Inv.Text, "|")
            Dim AscDesc As Integer = UBound(AllDescHS)
            If AllDescHS.Length > 0 Then
                Dim strCurCode As String = AllDescHS(0)
                If strCurCode = "" Then
                    Exit Sub
                End If
                cbCurr_Inv.Text = AllDescHS(0)

                currencyName = AllDescHS(0)
                Try
                    SqlConn = Me.Conn.OpenConnection("")

                    Select Case Me.cbLicenseType.Text
                        Case "0", "4", "7"
                            strSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                        Case Else
                            strSQL = "Select * from tblCurrency Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                    End Select


                    dsTariff = Me.Conn.SelectDataset(strSQL, "tblCurrency", SqlConn)
                    dtTariff = dsTariff.Tables("tblCurrency")


                    For Each RowA In dtTariff.Rows
                        baseCurr = CDec(RowA("BaseCurrency").ToString())
                        bathcurr = CDec(RowA("BathCurrency").ToString())
                    Next

                    If txFOBForeign_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        txValue = (CDec(txFOBForeign_Inv.Text) * bathcurr) / baseCurr

                        txFOBBath_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,##0.00")

                    ElseIf txFOBBath_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        txValue = (CDec(txFOBBath_Inv.Text) * baseCurr) / bathcurr

                        txFOBForeign_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBBath_Inv.Text = CDec(txFOBBath_Inv.Text).ToString("##,##0.00")

                    Else
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)
                        txFOBBath_Inv.Text = "0.00"
                        txFOBForeign_Inv.Text = "0.00"
                    End If

                    Me.Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    Me.Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs when the user commits a list choice. It reads the code from the selected item's text
    ''' rather than from the box text, and it does not write the bare code back into the box.
    ''' </summary>
    Private Sub cbCurr_Inv_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCurr_Inv.SelectionChangeCommitted
        Dim rate As Decimal
        Dim baseCurr As Decimal
        Dim bathcurr As Decimal
        Dim txValue As Decimal
        Dim strSQL As String = ""
        Dim i As Integer
        Dim RowA As DataRow
        Dim dsTariff As New DataSet
        Dim dtTariff As New DataTable
        Dim currencyName As String = ""
        Dim FOBForeign As String


        If cbCurr_Inv.GetItemText(cbCurr_Inv.SelectedItem) <> "" Then
            Dim AllDescHS() As String = Split(cbCurr_Inv.GetItemText(cbCurr_Inv.SelectedItem), "|")
            Dim AscDesc As Integer = UBound(AllDescHS)
            If AllDescHS.Length > 0 Then
                Dim strCurCode As String = AllDescHS(0)
                If strCurCode = "" Then
                    Exit Sub
                End If
                currencyName = AllDescHS(0)

                Try
                    SqlConn = Me.Conn.OpenConnection("")

                    Select Case Me.cbLicenseType.Text
                        Case "0", "4", "7"
                            strSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                        Case Else
                            strSQL = "Select * from tblCurrency Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                    End Select

                    dsTariff = Me.Conn.SelectDataset(strSQL, "tblCurrency", SqlConn)
                    dtTariff = dsTariff.Tables("tblCurrency")


                    For Each RowA In dtTariff.Rows
                        baseCurr = CDec(RowA("BaseCurrency").ToString())
                        bathcurr = CDec(RowA("BathCurrency").ToString())
                    Next

                    If txFOBForeign_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        ' Gives the same foreign-to-baht result as in the Leave handler, so a new
                        ' currency re-prices an amount that was already entered.
                        txValue = (CDec(txFOBForeign_Inv.Text) * bathcurr) / baseCurr

                        txFOBBath_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,##0.00")

                    ElseIf txFOBBath_Inv.Text <> "" Then
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)

                        txValue = (CDec(txFOBBath_Inv.Text) * baseCurr) / bathcurr

                        txFOBForeign_Inv.Text = txValue.ToString("##,##0.00")
                        txFOBBath_Inv.Text = CDec(txFOBBath_Inv.Text).ToString("##,##0.00")

                    Else
                        txRate_Inv.Text = CStr(bathcurr)
                        txbase_Inv.Text = CStr(baseCurr)
                        txFOBBath_Inv.Text = "0.00"
                        txFOBForeign_Inv.Text = "0.00"
                    End If

                    Me.Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    Me.Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try
            End If
        End If
    End Sub
#End Region

#Region "Event FOBForeign"
    ''' <summary>
    ''' Allows digits (ASCII 48 to 57), Backspace (8), Enter (13), period (46) and space (32), and
    ''' rejects every other key with a message. Text such as "1.2.3" can still be typed; it then
    ''' fails in CDec later and is handled by the Catch.
    ''' </summary>
    Private Sub txFOBForeign_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txFOBForeign_Inv.KeyPress
        Dim intKeyAscii As Integer
        intKeyAscii = Asc(e.KeyChar)
        If (intKeyAscii >= 48 And intKeyAscii <= 57) Then
            e.Handled = False
        Else
            If intKeyAscii = 8 Or intKeyAscii = 13 Or intKeyAscii = 46 Or intKeyAscii = 32 Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turning Enter into Tab moves focus to the next control, which raises LostFocus on this box
    ''' and triggers the conversion there.
    ''' </summary>
    Private Sub txFOBForeign_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFOBForeign_Inv.KeyUp
        If Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub
    ''' <summary>
    ''' Recomputes the baht amount from the foreign amount whenever this box loses focus. It uses
    ''' the currency box text exactly as it stands, which is expected to be the bare code already
    ''' written back by the currency handlers.
    ''' </summary>
    Private Sub txFOBForeign_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFOBForeign_Inv.LostFocus
        Dim rate As Decimal
        Dim baseCurr As Decimal
        Dim bathcurr As Decimal
        Dim txValue As Decimal
        Dim strSQL As String = ""
        Dim i As Integer
        Dim RowA As DataRow
        Dim dsTariff As New DataSet
        Dim dtTariff As New DataTable
        Dim currencyName As String = ""
        Dim FOBForeign As String


        If cbCurr_Inv.Text <> "" Then
            currencyName = cbCurr_Inv.Text
            Try
                SqlConn = Me.Conn.OpenConnection("")

                Select Case Me.cbLicenseType.Text
                    Case "0", "4", "7"
                        strSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"

                    Case Else
                        strSQL = "Select * from tblCurrency Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"

                End Select


                dsTariff = Me.Conn.SelectDataset(strSQL, "tblCurrency", SqlConn)
                dtTariff = dsTariff.Tables("tblCurrency")


                For Each RowA In dtTariff.Rows
                    baseCurr = CDec(RowA("BaseCurrency").ToString())
                    bathcurr = CDec(RowA("BathCurrency").ToString())
                Next

                ' Unlike the currency handlers, this one always treats the foreign amount as the
                ' source; an empty foreign box resets both amounts to "0.00".
                If txFOBForeign_Inv.Text <> "" Then
                    txRate_Inv.Text = CStr(bathcurr)
                    txbase_Inv.Text = CStr(baseCurr)

                    txValue = (CDec(txFOBForeign_Inv.Text) * bathcurr) / baseCurr

                    txFOBBath_Inv.Text = txValue.ToString("##,##0.00")
                    txFOBForeign_Inv.Text = CDec(txFOBForeign_Inv.Text).ToString("##,##0.00")

                Else
                    txRate_Inv.Text = CStr(bathcurr)
                    txbase_Inv.Text = CStr(baseCurr)
                    txFOBBath_Inv.Text = "0.00"
                    txFOBForeign_Inv.Text = "0.00"
                End If

                Me.Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                Me.Conn.CloseConnection(SqlConn)
                ' This is the only handler here that reports the exception text to the user; the
                ' others fail silently.
                MessageBox.Show(ex.Message, "Warning!!")
                Exit Sub
            End Try
        End If
    End Sub
#End Region

#Region "Event FOBBath"
    ''' <summary>
    ''' Applies the same key filter as the foreign amount box: digits, Backspace, Enter, period and
    ''' space only.
    ''' </summary>
    Private Sub txFOBBath_Inv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txFOBBath_Inv.KeyPress
        Dim intKeyAscii As Integer
        intKeyAscii = Asc(e.KeyChar)
        If (intKeyAscii >= 48 And intKeyAscii <= 57) Then
            e.Handled = False
        Else
            If intKeyAscii = 8 Or intKeyAscii = 13 Or intKeyAscii = 46 Or intKeyAscii = 32 Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show("กรุณาระบุข้อมูลเป็นตัวเลขเท่านั้น")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter becomes Tab here too, so leaving the box runs txFOBBath_Inv_LostFocus.
    ''' </summary>
    Private Sub txFOBBath_Inv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txFOBBath_Inv.KeyUp
        If Keys.Return = e.KeyCode Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        Else

        End If
    End Sub
    ''' <summary>
    ''' This is the mirror of the foreign LostFocus handler: the baht amount is the source, and the
    ''' foreign amount is recomputed from it.
    ''' </summary>
    Private Sub txFOBBath_Inv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txFOBBath_Inv.LostFocus
        Dim rate As Decimal
        Dim baseCurr As Decimal
        Dim bathcurr As Decimal
        Dim txValue As Decimal
        Dim strSQL As String = ""
        Dim i As Integer
        Dim RowA As DataRow
        Dim dsTariff As New DataSet
        Dim dtTariff As New DataTable
        Dim currencyName As String = ""
        Dim FOBForeign As String


        If cbCurr_Inv.Text <> "" Then
            currencyName = cbCurr_Inv.Text
            Try
                SqlConn = Me.Conn.OpenConnection("")

                Select Case Me.cbLicenseType.Text
                    Case "0", "4", "7"
                        strSQL = "select * from  tblCurrencyIM Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                    Case Else
                        strSQL = "Select * from tblCurrency Where CurrencyCountryCode = '" & currencyName.Replace("'", "''") & "' and StartDate <= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00' and EndDate >= '" & dtpArrival.Value.ToString("yyyy-MM-dd") & " 00:00:00'"
                End Select


                dsTariff = Me.Conn.SelectDataset(strSQL, "tblCurrency", SqlConn)
                dtTariff = dsTariff.Tables("tblCurrency")


                For Each RowA In dtTariff.Rows
                    baseCurr = CDec(RowA("BaseCurrency").ToString())
                    bathcurr = CDec(RowA("BathCurrency").ToString())
                Next

                If txFOBBath_Inv.Text <> "" Then
                    txRate_Inv.Text = CStr(bathcurr)
                    txbase_Inv.Text = CStr(baseCurr)

                    ' For example, 300 baht at 30 per base 100 gives 300 × 100 / 30, which is
                    ' 1,000.00 in the foreign box.
                    txValue = (CDec(txFOBBath_Inv.Text) * baseCurr) / bathcurr

                    txFOBForeign_Inv.Text = txValue.ToString("##,##0.00")
                    txFOBBath_Inv.Text = CDec(txFOBBath_Inv.Text).ToString("##,##0.00")

                Else
                    txRate_Inv.Text = CStr(bathcurr)
                    txbase_Inv.Text = CStr(baseCurr)
                    txFOBBath_Inv.Text = "0.00"
                    txFOBForeign_Inv.Text = "0.00"
                End If

                Me.Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' Failures close the connection and exit quietly, leaving the rate boxes possibly
                ' updated and the amounts unchanged.
                Me.Conn.CloseConnection(SqlConn)
                Exit Sub
            End Try
        End If
    End Sub
#End Region
End Class
