' Checks whether code values typed into the declaration form exist in reference tables (license
' types, currencies, import currencies, countries, units) or, for weight units, in a fixed list.
' Each validator treats an empty string as valid, so a blank field passes and only filled-in codes
' are checked. Every call opens the shared SqlConn through Conn, decides, then closes it. Any
' exception makes the result False, and the connection is closed on that path too. The functions
' keep no state between calls apart from SqlConn, which each one overwrites.
Partial Public Class frmDeclEX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the partial class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents btRef As System.Windows.Forms.Button
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents Label59 As System.Windows.Forms.Label
    Private WithEvents btPrint As System.Windows.Forms.Button
    Private WithEvents Label60 As System.Windows.Forms.Label
    Private WithEvents btExport As System.Windows.Forms.Button
    Private WithEvents Label61 As System.Windows.Forms.Label
    Private WithEvents dtpInvoiceDate_temp As System.Windows.Forms.DateTimePicker
    Private WithEvents Label63 As System.Windows.Forms.Label
    Private WithEvents txSD_cnt As System.Windows.Forms.TextBox
    Private WithEvents txPD_cnt As System.Windows.Forms.TextBox
    Private WithEvents Label62 As System.Windows.Forms.Label
    Private WithEvents btDCopy As System.Windows.Forms.Button
    Private WithEvents btEditAuth As System.Windows.Forms.Button
    Private WithEvents btInsert As System.Windows.Forms.Button

#Region "Method checking control null"

    ''' <summary>
    ''' Returns True for an empty code or when tblLicenseType has a matching LicenseTypeID. A failed
    ''' open or query also lands in the Catch and returns False.
    ''' </summary>
    Private Function ValidateLCType(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateLCType = True
            Else
                ' Doubling single quotes keeps the value inside the SQL literal: an input of A'B
                ' becomes 'A''B' instead of ending the string early.
                Dim StrSQL As String = "Select * From tblLicenseType Where LicenseTypeID = '" & WT.Replace("'", "''") & "'"
                ' The value read under the "cnt" key is treated as a match count, and anything
                ' above zero counts as found.
                Dim WTcnt As Integer = Conn.SelectData(StrSQL, "cnt", SqlConn)
                If WTcnt > 0 Then
                    ValidateLCType = True
                Else
                    ValidateLCType = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' The close in the Try block is skipped when an exception is raised before it, so this
            ' close releases the connection on the failure path.
            ValidateLCType = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern as ValidateLCType, but checks CurrencyCountryCode in tblCurrency.
    ''' </summary>
    Private Function Validatecurrency(ByVal CN As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                Validatecurrency = True
            Else
                Dim StrSQL As String = "Select * From tblCurrency Where CurrencyCountryCode = '" & CN.Replace("'", "''") & "'"
                Dim currencycnt As Integer = Conn.SelectData(StrSQL, "cnt", SqlConn)
                If currencycnt > 0 Then
                    Validatecurrency = True
                Else
                    Validatecurrency = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Validatecurrency = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Looks up tblCurrencyIM instead of tblCurrency, so the same code can pass one currency check
    ''' and fail the other.
    ''' </summary>
    Private Function ValidatecurrencyIM(ByVal CN As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                ValidatecurrencyIM = True
            Else
                Dim StrSQL As String = "Select * From tblCurrencyIM Where CurrencyCountryCode = '" & CN.Replace("'", "''") & "'"
                Dim currencyIMcnt As Integer = Conn.SelectData(StrSQL, "cnt", SqlConn)
                If currencyIMcnt > 0 Then
                    ValidatecurrencyIM = True
                Else
                    ValidatecurrencyIM = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatecurrencyIM = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Checks CountryCode in tblCountry. Empty input gives True and errors give False.
    ''' </summary>
    Private Function Validatecountry(ByVal CN As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If CN = "" Then
                Validatecountry = True
            Else
                Dim StrSQL As String = "Select * From tblCountry Where CountryCode = '" & CN.Replace("'", "''") & "'"
                Dim Countrycnt As Integer = Conn.SelectData(StrSQL, "cnt", SqlConn)
                If Countrycnt > 0 Then
                    Validatecountry = True
                Else
                    Validatecountry = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Validatecountry = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Decides without a query, by comparing the upper-cased code with five fixed unit codes. For
    ''' example, "kgm" gives True and "LBR" gives False. The connection is still opened and closed
    ''' around the check.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                ' Or evaluates every comparison, and UCase makes the match case-insensitive.
                If UCase(WT) = "KGM" Or _
                   UCase(WT) = "TNE" Or _
                    UCase(WT) = "GRM" Or _
                     UCase(WT) = "CTM" Or _
                      UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Checks UnitCode in tblUnit. A blank code passes, and an error returns False.
    ''' </summary>
    Private Function ValidateUnit(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidateUnit = True
            Else
                Dim StrSQL As String = "Select * From tblUnit Where UnitCode = '" & pk.Replace("'", "''") & "'"
                Dim Unitcnt As Integer = Conn.SelectData(StrSQL, "cnt", SqlConn)
                If Unitcnt > 0 Then
                    ValidateUnit = True
                Else
                    ValidateUnit = False
                End If
            End If

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateUnit = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

End Class
