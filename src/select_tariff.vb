''' <summary>
''' Lets the user search tariff entries by code and description, shows the matches in a list, and
''' hands the chosen entry back through sTariff and sStat. The search button passes the trimmed text
''' box values to set_Grid, which builds a filtered query on REFTRS, refills lst_tariff and closes
''' the connection. OK copies the selected row's code and status columns into sTariff and sStat,
''' Cancel clears both, and each then closes the form.
''' </summary>
Public Class select_tariff

    Dim Conn As Cls_connection = New Cls_connection(modGParam.StrConn)
    Dim EzyConn As Cls_connection = New Cls_connection(modGParam.StrEzyConn)
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim coSQLrec As New DataSet
    Dim sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim dt As DataTable
    Dim dr As DataRow

    Dim Pre_Running As Integer
    Dim Pre_carrier As String

    Dim AnyData() As String
    Dim wItem As ListViewItem

    Private Sub set_Grid(ByVal code As String, ByVal desc As String)
        Dim BookingCode As String
        Dim THAIDESCR As String
        Try

            SqlConn = EzyConn.OpenConnection("")
            Dim sSQL As String

            sSQL = "Select * from REFTRS "

            Dim sSQL1 As String = ""
            Dim sSQL2 As String = ""
            Dim sSQL3 As String = ""
            Dim sSQL4 As String = ""
            Dim TAR_CL As String = ""
            Dim TAR_ST As String = ""
            Dim ENGDESCR As String = ""

            BookingCode = ""
            ' Single quotes are doubled so the text can sit inside SQL string literals, e.g.
            ' O'Neil becomes O''Neil.
            code = Replace(code, "'", "''")
            desc = Replace(desc, "'", "''")
            If code <> "" Then
                ' sSQL1 is still empty here, so a code filter always opens the Where clause.
                If sSQL1 = "" Then
                    sSQL1 = " Where TAR_CL Like '%" & code & "%' "
                Else
                    sSQL1 = sSQL1 & " And TAR_CL Like '%" & code & "%' "
                End If
            End If

            If desc <> "" Then
                If sSQL1 = "" Then
                    sSQL1 = " Where THAIDESCR Like '%" & desc & "%' or ENGDESCR Like '%" & desc & "%' "
                Else
                    ' With a code filter present, the description test is bracketed so its OR
                    ' cannot override the AND, e.g. code "01" and text "rice" match only rows with
                    ' both.
                    sSQL1 = sSQL1 & " And (THAIDESCR Like '%" & desc & "%' or ENGDESCR Like '%" & desc & "%') "
                End If
            End If
         
            ' If both inputs are empty, no Where is added and every REFTRS row is listed.
            sSQL = sSQL & sSQL1

            sSQLrec = Conn.SelectDataset(sSQL, "tblTariffCode", SqlConn)
            dt = sSQLrec.Tables("tblTariffCode")
            lst_tariff.Items.Clear()


            
            For Each dr In dt.Rows
                TAR_CL = dr("TAR_CL").ToString()
                TAR_ST = dr("TAR_ST").ToString()
                THAIDESCR = dr("THAIDESCR").ToString()
                ENGDESCR = dr("ENGDESCR").ToString()

                ' The first column stays blank, which puts TAR_CL at index 1 and TAR_ST at index
                ' 2, the positions btn_ok reads.
                AnyData = New String() {"", TAR_CL, TAR_ST, THAIDESCR, ENGDESCR}
                wItem = New ListViewItem(AnyData)
                lst_tariff.Items.Add(wItem)
                lst_tariff.Sort()
            Next

            EzyConn.CloseConnection(SqlConn)

        Catch ex As Exception
            ' The connection is also closed on failure, and the list may already have been
            ' cleared.
            EzyConn.CloseConnection(SqlConn)
            MsgBox("Search failed: " & ex.Message)
        End Try

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        set_Grid(Trim(txtTarrCode.Text), Trim(txtDESCR.Text))
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' Clearing both values tells the caller that nothing was chosen.
        sTariff = ""
        sStat = ""
        Me.Close()
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        If lst_tariff.SelectedItems.Count > 0 Then
            sTariff = lst_tariff.SelectedItems().Item(0).SubItems(1).Text
            sStat = lst_tariff.SelectedItems().Item(0).SubItems(2).Text
            Me.Close()
        Else
            MsgBox("Please Select Data Before OK.")
        End If
        
    End Sub

End Class
