' Loads declaration data from the database into the form's list views and combo boxes, and reacts
' to clicks on the import header list. On load, lsIMHeader is filled from tblResGoodsControl with
' a @GovCode parameter, and lsEXHeader is filled from tblINV_HDR. Clicking a row in lsIMHeader
' stores the reference number from its third column in sReferenceNo, and Setdata_Detail then uses
' it to fill the detail and response lists; a double-click opens frmDeclEX as an MDI child
' instead. The loaders share SqlConn and the working fields sSQLrec, dt, dr, AnyData and wItem, so
' each call overwrites what the previous call left there.
Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Left-pads to nine characters with zeros by making a run of spaces and turning them into "0".
    ''' For example, "123" has length 3, so Space(6) becomes "000000" and the result is "000000123".
    ''' Input longer than nine characters gives Space a negative count, which raises an exception
    ''' rather than truncating.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String) As String
        Dim wLen As Integer
        Dim strResult As String = ""
        wLen = Len(str_running)
        strResult = Space(9 - wLen).Replace(" ", "0") & str_running
        Return strResult
    End Function
    ''' <summary>
    ''' Does the same padding, but with the width passed in lens. For example, "7" with lens 3 gives
    ''' "007", and a lens equal to the input's length returns the input unchanged.
    ''' </summary>
    Private Function FullZero(ByVal str_running As String, ByVal lens As Integer) As String
        Dim wLen As Integer
        Dim strResult As String = ""
        wLen = Len(str_running)
        strResult = Space(lens - wLen).Replace(" ", "0") & str_running
        Return strResult
    End Function

    ''' <summary>
    ''' Intended for a key handler on a combo: control keys close the drop-down and other keys open
    ''' it, so typed text shows the list while the user types.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode = Keys.ShiftKey Then ' Shift, held for a capital, leaves the list as it is
            ElseIf e.KeyCode < 32 Then
                .DroppedDown = False
            Else
                If .DroppedDown = False Then .DroppedDown = True
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds the combo to the whole result table, so its items follow the query. display_name and
    ''' value_name must be column names in that table.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Dim ex As Exception
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)

        Catch ex

            ' Errors are swallowed after the connection is closed, so a failed query leaves the
            ' combo as it was and the caller gets no signal.
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Adds no items to the combo; it only sets the combo's text from the result.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Dim dt As DataTable
        Dim dr As DataRow
        Dim ex As Exception
        Try
            dt = New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                ' Each row overwrites Text, so the last row's value is what remains. An empty
                ' result leaves the text as it was.
                cb_name.Text = dr(display_name).ToString
            Next

            Conn.CloseConnection(SqlConn)

        Catch ex

            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Fills lsEXHeader from StrSql3Control, which must be set before the call; mainscreen_Load
    ''' does this. The columns are blank, StrOther, invoice number, invoice date, tax ID, branch,
    ''' company name and departure date, and StrOther stays empty here.
    ''' </summary>
    Private Sub Setdata_3Party()
        Dim iRun As Integer
        Dim StrOther As String
        Dim StrOtherNo As String
        Dim StrTaxID As String
        Dim StrBranchID As String
        Dim StrCompanyName As String
        Dim StrArrivalDate As String
        Dim StrInvoiceNo As String
        Dim StrStatus As String
        Dim GovCode As String
        Dim DepartDate As String
        Dim sSQLrecs As DataSet
        Dim dt2s As DataTable
        Try
            SqlConn = Conn.OpenConnection("")
            StrInvoiceNo = ""
            StrTaxID = ""
            StrBranchID = ""
            StrStatus = ""
            StrArrivalDate = ""
            StrCompanyName = ""
            GovCode = ""
            DepartDate = ""
            StrOther = ""
            StrOtherNo = ""
            sSQLrec = Conn.SelectDataset(StrSql3Control, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")
            ' The list is cleared before the loop so that a reload replaces the rows rather than
            ' appending to them.
            lsEXHeader.Items.Clear()
            For Each dr In dt.Rows
                sSQLrecs = New DataSet
                dt2s = New DataTable
                StrInvoiceNo = dr.Item("INVNO").ToString
                StrTaxID = dr.Item("COMP_TAX").ToString
                StrBranchID = dr.Item("COMP_BRANC").ToString
                StrCompanyName = dr.Item("COMP_NAME").ToString
                ' CDate parses the text with the current culture. A null or unparsable INVDATE or
                ' DEPAR_DATE throws, which ends the loop and leaves the rows added so far in the
                ' list; the Catch below reports nothing.
                StrArrivalDate = CDate(dr.Item("INVDATE").ToString).ToString("dd/MM/yyyy")
                DepartDate = CDate(dr.Item("DEPAR_DATE").ToString).ToString("dd/MM/yyyy")

                AnyData = {"", StrOther, StrInvoiceNo, StrArrivalDate, StrTaxID, StrBranchID, StrCompanyName, DepartDate}

                wItem = New ListViewItem(AnyData)
                lsEXHeader.Items.Add(wItem)

            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
    Private Sub Setdata_byRef()
        Dim iRun As Integer
        Dim StrOther As String
        Dim StrOtherNo As String
        Dim StrTaxID As String
        Dim StrBranchID As String
        Dim StrCompanyName As String
        Dim StrArrivalDate As String
        Dim StrInvoiceNo As String
        Dim StrStatus As String
        Dim GovCode As String
        Dim sSQLrecs As DataSet
        Dim dt2s As DataTable
        Try
            SqlConn = Conn.OpenConnection("")
            StrInvoiceNo = ""
            StrTaxID = ""
            StrBranchID = ""
            StrStatus = ""
            StrArrivalDate = ""
            StrCompanyName = ""
            GovCode = ""
            StrOther = ""
            StrOtherNo = ""
            Dim da As SqlClient.SqlDataAdapter = Conn.SelectDataAdapter(StrSqlControl, "tblControl", SqlConn)
            ' The value is passed through the adapter rather than pasted into the SQL text, so
            ' quotes in sGovCode need no escaping.
            da.SelectCommand.Parameters.AddWithValue("@GovCode", sGovCode)
            sSQLrec = New DataSet
            da.Fill(sSQLrec, "tblControl")
            dt = sSQLrec.Tables("tblControl")
            lsIMHeader.Items.Clear()
            ' The detail list is cleared as well, because it belongs to the header row last
            ' clicked and that row may no longer be listed.
            lstIMDecDetail.Items.Clear()
            For Each dr In dt.Rows
                sSQLrecs = New DataSet
                dt2s = New DataTable
                StrOtherNo = dr.Item("RefNo").ToString
                StrTaxID = dr.Item("CompanyTaxNo").ToString
                StrBranchID = dr.Item("CompanyBranch").ToString
                StrCompanyName = dr.Item("CompanyName").ToString
                StrInvoiceNo = dr.Item("INVNO").ToString
                StrArrivalDate = CDate(dr.Item("ArrivalDate").ToString).ToString("dd/MM/yyyy")
                StrStatus = dr.Item("status").ToString
                GovCode = dr.Item("GOVCode").ToString
                ' Single-letter status codes become labels. Any other value, including an empty or
                ' null status, shows as "New". Setdata_Detail repeats the same mapping, so a new
                ' code has to be added in both places.
                If StrStatus = "A" Then
                    StrOther = "Accept"
                ElseIf StrStatus = "E" Then
                    StrOther = "Error"
                ElseIf StrStatus = "W" Then
                    StrOther = "Waiting"
                ElseIf StrStatus = "S" Then
                    StrOther = "Send"
                ElseIf StrStatus = "Y" Then
                    StrOther = "Resend"
                ElseIf StrStatus = "C" Then
                    StrOther = "Cancel"
                ElseIf StrStatus = "X" Then
                    StrOther = "SendCancel"
                ElseIf StrStatus = "M" Then
                    StrOther = "Renew"
                Else
                    StrOther = "New"
                End If

                ' Sub-item 2 holds RefNo, and both click handlers read
                ' SelectedItems(0).SubItems(2), so inserting a column before it changes what they
                ' pick up.
                AnyData = {"", StrOther, StrOtherNo, StrInvoiceNo, StrTaxID, StrBranchID, StrCompanyName, StrArrivalDate, GovCode}

                wItem = New ListViewItem(AnyData)
                lsIMHeader.Items.Add(wItem)

            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads sReferenceNo, which the header click handlers set. It fills lstIMDecDetail with the
    ''' goods rows and lsIMResponse with the response messages for that reference.
    ''' </summary>
    Private Sub Setdata_Detail()
        Dim NewRefNo As String
        Dim InvoiceNo As String
        Dim ItemNo As String
        Dim PropertyType As String
        Dim PropertyDesc As String
        Dim propertycharac As String
        Dim InvoiceValue As String
        Dim NetWt As String
        Dim NetWtUnit As String
        Dim Qty As String
        Dim QtyUnit As String

        Dim Product As String
        Dim UnitPrdID As String

        Dim sSQLrecD As DataSet
        Dim dtD As DataTable
        Dim drD As DataRow
        Dim StrSqD As String

        Dim SendDate As String
        Dim RcvDate As String
        Dim Status As String
        Dim InvoiceNoS As String
        Dim InvoiceItem As String
        Dim LicenseIssue As String
        Dim msgR As String

        Dim StrStatus As String


        Try
            SqlConn = Conn.OpenConnection("")
            NewRefNo = ""
            InvoiceNo = ""
            ItemNo = ""
            PropertyDesc = ""
            PropertyType = ""
            propertycharac = ""
            InvoiceValue = ""
            NetWt = ""
            NetWtUnit = ""
            Qty = ""
            QtyUnit = ""
            Product = ""
            UnitPrdID = ""
            StrStatus = ""
            ' Single quotes are doubled so that a reference containing an apostrophe stays inside
            ' the SQL literal; for example, O'1 becomes 'O''1'.
            StrSqD = "select * from tblResGoodsDetail Where RefNo = '" & Replace(sReferenceNo, "'", "''") & "' "
            sSQLrec = Conn.SelectDataset(StrSqD, "tblRDetail", SqlConn)
            dt = sSQLrec.Tables("tblRDetail")

            lstIMDecDetail.Items.Clear()
            For Each dr In dt.Rows
                NewRefNo = dr.Item("Refno").ToString
                InvoiceNo = dr.Item("InvNo").ToString
                ItemNo = dr.Item("ItemNo").ToString
                Product = dr.Item("ProductID").ToString
                PropertyDesc = dr.Item("DescTH").ToString
                propertycharac = dr.Item("Characteristic").ToString

                sSQLrecD = New DataSet
                ' ItemNo is concatenated without quotes, so the column is treated as numeric, and
                ' an empty ItemNo makes the SQL invalid and jumps to the Catch. TOP 1 with ORDER
                ' BY seqSort picks the entry with the lowest seqSort, so the inner loop runs at
                ' most once.
                StrSqD = "Select top 1 * from tblResGoodsProductDetail Where RefNo = '" & Replace(NewRefNo, "'", "''") & "' and ItemNo = " & ItemNo & " order by seqSort"
                sSQLrecD = Conn.SelectDataset(StrSqD, "lot", SqlConn)
                dtD = sSQLrecD.Tables("lot")
                If dtD.Rows.Count > 0 Then
                    For Each drD In dtD.Rows
                        PropertyType = drD.Item("Measurement").ToString
                        UnitPrdID = drD.Item("MeasurementUnit").ToString
                    Next
                Else
                    ' These are reset because the variables carry over from the previous row.
                    ' Without the reset, a row with no product detail would show the previous
                    ' row's measurement.
                    PropertyType = ""
                    UnitPrdID = ""
                End If

                NetWt = dr.Item("NetWt").ToString
                NetWtUnit = dr.Item("NetWtUnit").ToString
                Qty = dr.Item("Qty").ToString
                QtyUnit = dr.Item("QtyUnit").ToString

                StrStatus = dr.Item("Status").ToString
                If StrStatus = "A" Then
                    StrStatus = "Accept"
                ElseIf StrStatus = "E" Then
                    StrStatus = "Error"
                ElseIf StrStatus = "W" Then
                    StrStatus = "Waiting"
                ElseIf StrStatus = "S" Then
                    StrStatus = "Send"
                ElseIf StrStatus = "Y" Then
                    StrStatus = "Resend"
                ElseIf StrStatus = "C" Then
                    StrStatus = "Cancel"
                ElseIf StrStatus = "X" Then
                    StrStatus = "SendCancel"
                ElseIf StrStatus = "M" Then
                    StrStatus = "Renew"
                Else
                    StrStatus = "New"
                End If

                ' The columns are blank, status label, reference, invoice, item, ProductID,
                ' DescTH, characteristic, measurement, measurement unit, net weight and its unit,
                ' and quantity and its unit.
                AnyData = {"", StrStatus, NewRefNo, InvoiceNo, ItemNo, Product, PropertyDesc, propertycharac, PropertyType, UnitPrdID, NetWt, NetWtUnit, Qty, QtyUnit}
                wItem = New ListViewItem(AnyData)
                lstIMDecDetail.Items.Add(wItem)

            Next


            '============= Check Status Sending Message

            SendDate = "" : RcvDate = "" : Status = "" : InvoiceNoS = "" : InvoiceItem = "" : LicenseIssue = "" : msgR = ""
            ' DISTINCT drops response rows that repeat all seven selected columns.
            StrSqD = "select distinct Senddate,rcvdate,Status,InvoiceNo,InvoiceItem,LicenseIssue,Message from tblResponse Where RefNo = '" & Replace(sReferenceNo, "'", "''") & "' "
            sSQLrec = Conn.SelectDataset(StrSqD, "tblResponse", SqlConn)
            dt = sSQLrec.Tables("tblResponse")

            lsIMResponse.Items.Clear()
            For Each dr In dt.Rows
                Try
                    ' Each date has its own Try, so a missing or unparsable value blanks only that
                    ' cell instead of abandoning the remaining responses.
                    SendDate = CDate(dr.Item("Senddate").ToString).ToString("dd/MM/yyyy HH:mm:ss")
                Catch ex As Exception
                    SendDate = ""
                End Try
                Try
                    RcvDate = CDate(dr.Item("rcvdate").ToString).ToString("dd/MM/yyyy HH:mm:ss")
                Catch ex As Exception
                    RcvDate = ""
                End Try
                Status = dr.Item("Status").ToString
                InvoiceNoS = dr.Item("InvoiceNo").ToString
                InvoiceItem = dr.Item("InvoiceItem").ToString
                LicenseIssue = dr.Item("LicenseIssue").ToString
                msgR = dr.Item("Message").ToString

                AnyData = {"", SendDate, RcvDate, Status, InvoiceNoS, InvoiceItem, LicenseIssue, msgR}
                wItem = New ListViewItem(AnyData)
                lsIMResponse.Items.Add(wItem)

            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            ' On failure only the response list is cleared. lstIMDecDetail keeps whatever rows
            ' were added before the error.
            lsIMResponse.Items.Clear()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Fills lstEXDecDetail with the lines of invoice INVNo from tblINV_DET and then checks every
    ''' line. Errors are swallowed after the connection is closed.
    ''' </summary>
    Private Sub Setdata_3Detail(ByVal INVNo As String)
        Dim NewRefNo As String
        Dim InvoiceNo As String
        Dim ItemNo As String
        Dim Description As String
        Dim PropertyType As String
        Dim PropertyDesc As String
        Dim InvoiceValue As String
        Dim Unit As String
        Dim TranportModel As String
        Dim NetWt As String
        Dim NetWtUnit As String
        Dim Qty As String
        Dim QtyUnit As String
        Dim StrSqD As String
        Dim iRun As Integer
        Try
            SqlConn = Conn.OpenConnection("")
            NewRefNo = ""
            InvoiceNo = ""
            ItemNo = ""
            Description = ""
            PropertyType = ""
            PropertyDesc = ""
            InvoiceValue = ""
            Unit = ""
            TranportModel = ""
            NetWt = ""
            NetWtUnit = ""
            Qty = ""
            QtyUnit = ""
            StrSqD = "select * from tblINV_DET Where INVNO = '" & Replace(INVNo, "'", "''") & "' "
            sSQLrec = Conn.SelectDataset(StrSqD, "tblRDetail", SqlConn)
            dt = sSQLrec.Tables("tblRDetail")

            lstEXDecDetail.Items.Clear()
            For Each dr In dt.Rows
                NewRefNo = dr.Item("INVNO").ToString
                ItemNo = dr.Item("INVITEM").ToString
                Description = dr.Item("ENDESC").ToString
                PropertyDesc = dr.Item("THDESC").ToString
                NetWt = dr.Item("WEIGHT").ToString
                NetWtUnit = dr.Item("WEIGHTU").ToString
                Qty = dr.Item("Qty").ToString
                QtyUnit = dr.Item("QtyU").ToString
                PropertyType = dr.Item("PRODUCTID").ToString
                AnyData = {"", NewRefNo, ItemNo, Description, PropertyDesc, NetWt, NetWtUnit, Qty, QtyUnit, PropertyType}
                wItem = New ListViewItem(AnyData)
                lstEXDecDetail.Items.Add(wItem)

            Next
            'Boxcheck
            For iRun = 0 To lstEXDecDetail.Items.Count - 1
                ' sNCase is set to 1 only when at least one line exists. With no lines the loop
                ' body never runs, and sNCase keeps its former value.
                lstEXDecDetail.Items(iRun).Checked = True
                sNCase = 1
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Each query string is assigned just before its loader runs, because the loaders read
    ''' StrSqlControl and StrSql3Control rather than taking the SQL as an argument. The import list
    ''' shows the newest RefNo first and the export list shows the newest INVDATE first.
    ''' </summary>
    Private Sub mainscreen_Load( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles MyBase.Load

        StrSqlControl = "Select * from tblResGoodsControl Order By RefNo desc"
        Setdata_byRef()
        StrSql3Control = "Select * from tblINV_HDR Order By INVDATE desc"
        Setdata_3Party()

    End Sub
    Private Sub lsIMHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsIMHeader.Click
        ' Setdata_Detail builds its own queries from sReferenceNo and does not read StrSqlControl.
        ' This assignment only affects a later Setdata_byRef call, which would then load rows
        ' without the descending order.
        StrSqlControl = "Select * from tblResGoodsControl "
        ' Takes the reference number from sub-item 2, the RefNo column filled by Setdata_byRef.
        sReferenceNo = lsIMHeader.SelectedItems(0).SubItems(2).Text
        Setdata_Detail()

    End Sub
    Private Sub lsIMHeader_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsIMHeader.DoubleClick
        sReferenceNo = lsIMHeader.SelectedItems(0).SubItems(2).Text
        ' The form is created before the Try, while closing the other children and showing it
        ' happen inside it. If CloseAllChildForm throws, the message is shown and the new form is
        ' never displayed.
        Dim frmGS As New frmDeclEX
        Try
            ' Closes MainMenu's existing child forms first, so the new declaration window opens
            ' alone.
            My.Forms.MainMenu.CloseAllChildForm()
            frmGS.MdiParent = My.Forms.MainMenu
            frmGS.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
