' Lists declaration references from a source database for a chosen date range, and copies the ones
' the user ticks into the local invoice, product and detail tables. btImport_Click turns the two
' pickers into a whole-day range and calls FindImport or FindExport, depending on the radio
' buttons. Either one fills lsImDecl, with REFNO in column 5 and DOCTYPE in column 6. btSave_Click
' then calls SaveExport or SaveImport, which read the reference back from those columns, so a
' search must fill the list before a save. The routines share the form-level ds, dt, dr and
' strsql, and the connection variables SqlPaperConn (source, from ConStrIM or ConStrEX) and
' SqlConn (local, from StrConn), which each routine opens and closes itself.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class frmImpDecl
    ''' <summary>
    ''' Helper that every query here goes through. SelectDataset fills a named table, SelectData
    ''' gives a value these routines treat as a row count, and Update_Insert_Delete_Data runs the
    ''' write statements.
    ''' </summary>
    Dim Conn As New Cls_connection
    ''' <summary>
    ''' ds and dt are reused by every routine and reassigned inside the save loops. Any new code
    ''' that reads them must do so before the next query overwrites them.
    ''' </summary>
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flag As Integer = 0
    Dim strsql As String = ""
    ''' <summary>
    ''' Holds one list row in column order: blank, INVNO, detail count, DATET, EXIMDATE, REFNO,
    ''' DOCTYPE. The save routines read indexes 5 and 6, so the order must not change.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Left-pads with zeros to intc characters, or to 9 when intc is 0 or omitted, by turning
    ''' spaces into zeros. For example, "12" with 6 becomes "000012", and "" with 6 becomes
    ''' "000000". The text must not be longer than the width, because Space then gets a negative
    ''' count and throws.
    ''' </summary>
    Private Function FullZeroRunning(ByVal str_running As String, Optional ByVal intc As Integer = 0) As String
        Dim flgZero As String = ""
        Dim itemp As Integer
        itemp = Len(str_running)
        If intc = 0 Then intc = 9
        flgZero = Space(intc - itemp).Replace(" ", "0") & str_running
        Return flgZero
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal, for example it's
    ''' becomes it''s. Nothing gives an empty string, so the literal becomes ''.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    Private Function SqlNumber(ByVal value As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return "NULL"
        ' The text is parsed with the current culture and written back with the invariant culture,
        ' so the SQL always uses '.' as the decimal separator. For example, "12,5" under a
        ' comma-decimal culture becomes "12.5". Blank or whitespace input becomes NULL and is
        ' not parsed. Non-numeric text throws FormatException, which the outer Try in the save
        ' routines catches, and that ends the whole run.
        Return Decimal.Parse(value, NumberStyles.Float).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The start date is pinned to 00:00:00 and the end date to 23:59:59, in the invariant culture,
    ''' so the BETWEEN in the search queries covers both whole days whatever the machine culture is.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        Dim sDate As String = ""
        Dim eDate As String = ""
        Dim refno As String = ""
        sDate = dtp_sDate.Value.ToString("yyyy-MM-dd 00:00:00", CultureInfo.InvariantCulture)
        eDate = dtp_eDate.Value.ToString("yyyy-MM-dd 23:59:59", CultureInfo.InvariantCulture)

        ' When neither radio button is checked, nothing runs and the list keeps its current rows.
        If rbImport.Checked = True Then
            FindImport(sDate, eDate)
        ElseIf rbExport.Checked = True Then
            FindExport(sDate, eDate)
        End If
    End Sub

    ''' <summary>
    ''' Searches the import source: only HDEC rows with DOCTYPE '0' whose invoice EXIMDATE falls in
    ''' the range. A reference is listed only if it has detail rows in INV_DET and the local
    ''' tblINV_HDR has no row for its INVNO with Act_TO filled in.
    ''' </summary>
    Private Sub FindImport(ByVal sDate As String, ByVal eDate As String)
        Dim cntDet As Integer
        SqlPaperConn = Conn.OpenConnection(ConStrIM)
        SqlConn = Conn.OpenConnection(StrConn)
        strsql = "Select hin.REFNO,hin.INVNO,hin.DATET,hin.EXIMDATE,hd.DOCTYPE from HDEC hd,INV_HDR hin Where hd.Refno = hin.Refno and hd.DOCTYPE = '0' "
        strsql = strsql & " and hin.EXIMDATE between '" & sDate & "' and '" & eDate & "' "
        ds = Conn.SelectDataset(strsql, "HDEC", SqlPaperConn)
        dt = ds.Tables("HDEC")
        ' Cleared before filling, so a repeated search replaces the list instead of adding to it.
        lsImDecl.Items.Clear()
        If dt.Rows.Count > 0 Then
            For Each dr In dt.Rows
                cntDet = 0
                ' Detail rows are counted on the source connection. A reference with none is
                ' skipped, and the count is shown in column 2.
                cntDet = Conn.SelectData("Select * From INV_DET Where REFNO = '" & SqlText(dr("REFNO").ToString) & "' ", "cntDDEC", SqlPaperConn)
                If cntDet > 0 Then
                    Dim cntDEC_NO As Integer = 0
                    ' Checks the local database. A header for this invoice that already has Act_TO
                    ' set hides the reference from the list.
                    cntDEC_NO = Conn.SelectData("Select * From tblINV_HDR Where INVNO = '" & SqlText(dr("INVNO").ToString) & "' and Act_TO is not null ", "cntDEC_NO", SqlConn)
                    If cntDEC_NO < 1 Then
                        AnyData = New String() {"", dr("INVNO").ToString, cntDet.ToString, dr("DATET").ToString, dr("EXIMDATE").ToString, dr("REFNO").ToString, dr("DOCTYPE").ToString}
                        wItem = New ListViewItem(AnyData)
                        lsImDecl.Items.Add(wItem)
                    End If
                End If
            Next
        End If
        ' Both connections are closed only on this normal path. An exception thrown above leaves
        ' the method before this point.
        Conn.CloseConnection(SqlPaperConn)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Searches the export source with no DOCTYPE filter. Unlike the import search, INVNO may hold
    ''' several comma-separated invoice numbers, and each one is checked against the local headers.
    ''' </summary>
    Private Sub FindExport(ByVal sDate As String, ByVal eDate As String)
        Dim cntDet As Integer
        SqlPaperConn = Conn.OpenConnection(ConStrEX)
        SqlConn = Conn.OpenConnection(StrConn)
        strsql = "Select hin.REFNO,hin.INVNO,hin.DATET,hin.EXIMDATE,hin.DOCTYPE from HDEC hd,INV_HDR hin Where hd.Refno = hin.Refno "
        strsql = strsql & " and hin.EXIMDATE between '" & sDate & "' and '" & eDate & "' "
        ds = Conn.SelectDataset(strsql, "HDEC", SqlPaperConn)
        dt = ds.Tables("HDEC")
        lsImDecl.Items.Clear()
        If dt.Rows.Count > 0 Then
            For Each dr In dt.Rows
                cntDet = 0
                cntDet = Conn.SelectData("Select * From INV_DET Where REFNO = '" & SqlText(dr("REFNO").ToString) & "' ", "cntDDEC", SqlPaperConn)
                If cntDet > 0 Then
                    Dim cntDEC_NO As Integer = 0
                    ' Walks the invoice numbers of one reference. Example: "A1, A2", where A1 has
                    ' a completed local header (count 1) and A2 has none (count 0). The loop stops
                    ' at A2 with cntDEC_NO 0, so the reference is listed.
                    For Each vPart As String In Split(dr("INVNO").ToString, ",")
                        If Trim(vPart) <> "" Then
                            cntDEC_NO = Conn.SelectData("Select * From tblINV_HDR Where INVNO = '" & SqlText(Trim(vPart)) & "' and Act_TO is not null ", "cntDEC_NO", SqlConn)
                            ' Stops at the first invoice with no completed local header. When
                            ' every invoice has one, cntDEC_NO keeps the last count, which is at
                            ' least 1, and the reference stays hidden.
                            If cntDEC_NO < 1 Then Exit For
                        End If
                    Next
                    ' An INVNO that is empty, or holds only commas, runs no query, so cntDEC_NO
                    ' stays 0 and the reference is listed.
                    If cntDEC_NO < 1 Then
                        AnyData = New String() {"", dr("INVNO").ToString, cntDet.ToString, dr("DATET").ToString, dr("EXIMDATE").ToString, dr("REFNO").ToString, dr("DOCTYPE").ToString}
                        wItem = New ListViewItem(AnyData)
                        lsImDecl.Items.Add(wItem)
                    End If
                End If
            Next
        End If
        Conn.CloseConnection(SqlPaperConn)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Clears the list when the mode changes, so rows found in one mode are never saved by the
    ''' other mode's routine, which would use the other source connection string.
    ''' </summary>
    Private Sub rbExport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbExport.CheckedChanged
        If rbExport.Checked = False Then
            lsImDecl.Items.Clear()
        End If
    End Sub

    Private Sub rbImport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbImport.CheckedChanged
        If rbImport.Checked = False Then
            lsImDecl.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' The save routine is chosen from the radio button state at click time, not from the mode that
    ''' filled the list. That is why both CheckedChanged handlers clear the list.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        If rbExport.Checked = True Then
            SaveExport()
        ElseIf rbImport.Checked = True Then
            SaveImport()
        End If

    End Sub

    ''' <summary>
    ''' Copies each ticked export reference. It reads the joined header rows from the source,
    ''' resolves the company, and for every invoice number inserts a missing tblINV_HDR row. For
    ''' every detail row it inserts a missing tblProduct row and a missing tblINV_DET row, then sets
    ''' the header's INVDATE. Existing local rows are never updated here, apart from INVDATE.
    ''' </summary>
    Private Sub SaveExport()

        Dim i As Integer = 0

        ' With no row ticked, nothing is written and no message appears.
        If lsImDecl.CheckedItems.Count > 0 Then
            ' One Try covers every ticked row. The first uncaught error stops the remaining rows,
            ' but rows already written stay in the local database.
            Try
                For i = 0 To lsImDecl.Items.Count - 1
                    If lsImDecl.Items(i).Checked = True Then
                        Dim refno As String = ""

                        refno = lsImDecl.Items(i).SubItems(5).Text()

                        ' Connections are opened for each ticked row and closed again at the end
                        ' of that row.
                        SqlPaperConn = Conn.OpenConnection(ConStrEX)
                        SqlConn = Conn.OpenConnection(StrConn)

                        strsql = "Select hin.*,hd.DEPAR_DATE from HDEC hd,INV_HDR hin Where hd.Refno = hin.Refno and hin.REFNO = '" & SqlText(refno) & "' "
                        ds = Conn.SelectDataset(strsql, "HDEC", SqlPaperConn)
                        ' The For Each below enumerates the rows of this table as it was when the
                        ' loop began. Later reassignments of dt for tblProduct do not change which
                        ' header rows are visited.
                        dt = ds.Tables("HDEC")

                        If dt.Rows.Count > 0 Then

                            Dim dsDDEC As New DataSet
                            Dim dtDDEC As New DataTable

                            Dim strDDECSql As String = ""

                            Dim queryDDEC As String = ""
                            Dim queryHDEC As String = ""
                            Dim vINVNO_S As String = ""

                            Dim vInvNo As String = ""
                            Dim vExim As String = ""
                            Dim vCMCODE_S As String = ""
                            Dim vTaxID_S As String = ""
                            Dim vCompBranc_S As String = ""
                            Dim vCompName_S As String = ""
                            Dim vPurcty_S As String = ""
                            Dim vDesc_S As String = ""
                            Dim vLoadPort_S As String = ""
                            Dim vDiscPort_S As String = ""
                            Dim vCompName As String = ""

                            For Each dr In dt.Rows
                                vINVNO_S = dr("INVNO").ToString

                                Try
                                    ' CDate parses with the current culture and the format uses
                                    ' its calendar. An empty or unparsable EXIMDATE throws, which
                                    ' gives an empty departure date here.
                                    vExim = CDate(dr("EXIMDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                                Catch ex As Exception
                                    vExim = ""
                                End Try
                                vCMCODE_S = dr("CMCODE").ToString
                                'Find Company

                                Dim dsCMCODE As New DataSet
                                Dim dtCMCODE As New DataTable

                                Dim SqlCompany As String = "Select * From COMPANY Where CMCODE = '" & SqlText(vCMCODE_S) & "'"
                                dsCMCODE = Conn.SelectDataset(SqlCompany, "CMCODE", SqlPaperConn)
                                dtCMCODE = dsCMCODE.Tables("CMCODE")
                                ' With several company rows, the last one wins. With none, tax ID,
                                ' branch and name become empty.
                                If dtCMCODE.Rows.Count > 0 Then
                                    For Each rImp As DataRow In dtCMCODE.Rows
                                        vTaxID_S = rImp("TAX_ID").ToString
                                        ' Example: BRANCH_NO "1" becomes "000001". The second
                                        ' FullZeroRunning call in the insert changes nothing on
                                        ' six-character text, but turns an empty branch into
                                        ' "000000".
                                        vCompBranc_S = FullZeroRunning(rImp("BRANCH_NO").ToString, 6)
                                        vCompName_S = rImp("PREFIX_TH").ToString & rImp("THAIDESCR").ToString
                                    Next
                                Else
                                    vTaxID_S = ""
                                    vCompBranc_S = ""
                                    vCompName_S = ""
                                End If
                                vDesc_S = dr("VESNAME1").ToString
                                vPurcty_S = dr("PURCTRY").ToString
                                vLoadPort_S = dr("DESCTRY").ToString
                                vDiscPort_S = dr("LOAD_PORT").ToString
                                ' In export, vCompName is always empty, so the header's DISC_PORT
                                ' column is written as an empty string.
                                vCompName = ""


                                ' Example: "INV1, INV2" becomes "INV1" and "INV2" after Trim.
                                ' Empty pieces left by stray commas are skipped.
                                Dim arrInv() As String = Split(vINVNO_S, ",")
                                Dim iArr As Integer = 0
                                For iArr = 0 To arrInv.Length - 1
                                    vInvNo = Trim(arrInv(iArr))
                                    If Trim(vInvNo) <> "" Then
                                        Dim cntHdr As Integer = 0
                                        cntHdr = Conn.SelectData("Select * from tblINV_HDR Where INVNO = '" & SqlText(vInvNo) & "'", "cnt", SqlConn)

                                        ' Inserts the header only when no tblINV_HDR row exists
                                        ' for this invoice. An existing header keeps its values.
                                        If cntHdr <= 0 Then
                                            ' The columns are filled by position, not by the
                                            ' variable names: DEPAR_DATE gets EXIMDATE, PUR_CO
                                            ' gets PURCTRY, DES_CO gets DESCTRY, LOAD_PORT gets
                                            ' the source LOAD_PORT, and DISC_PORT gets vCompName.
                                            queryHDEC = "Insert Into tblINV_HDR(INVNO, COMP_NAME, DEPAR_DATE, COMP_TAX, COMP_BRANC, VES_NAME, PUR_CO, DES_CO, LOAD_PORT, DISC_PORT)"
                                            queryHDEC = queryHDEC & "values('" & SqlText(vInvNo) & "','" & SqlText(vCompName_S) & "','" & SqlText(vExim) & "','" & SqlText(vTaxID_S) & "','" & SqlText(FullZeroRunning(vCompBranc_S, 6)) & "','" & SqlText(vDesc_S) & "','" & SqlText(vPurcty_S) & "','" & SqlText(vLoadPort_S) & "','" & SqlText(vDiscPort_S) & "','" & SqlText(vCompName) & "')"
                                            Conn.Update_Insert_Delete_Data(queryHDEC, SqlConn)
                                        End If

                                        ' Reads only the detail lines that belong to both this
                                        ' reference and this invoice number.
                                        strDDECSql = "Select ind.* From INV_DET ind Where ind.REFNO = '" & SqlText(refno) & "' and ind.INVNO = '" & SqlText(vInvNo) & "' "
                                        dsDDEC = Conn.SelectDataset(strDDECSql, "DDEC", SqlPaperConn)
                                        dtDDEC = dsDDEC.Tables("DDEC")

                                        ' These locals are declared with initializers inside the
                                        ' invoice loop, so they restart empty for each invoice.
                                        ' They are not reset between detail rows of the same
                                        ' invoice.
                                        Dim queryINV_DET As String = ""
                                        Dim vINVITEM As String = ""
                                        Dim vPRODUCT_ID As String = ""
                                        Dim vDES1 As String = ""
                                        Dim vTHDES1 As String = ""
                                        Dim vQTY As String = ""
                                        Dim vQTYU As String = ""
                                        Dim vWEIGHT As String = ""
                                        Dim vWEIGHTU As String = ""
                                        Dim vNUM_PACKITEM As String = ""
                                        Dim vUNIT_PACKITEM As String = ""
                                        Dim vAMTF As String = ""
                                        Dim vAMTB As String = ""
                                        Dim vORICTRY As String = ""
                                        Dim vPURCTY As String = ""
                                        Dim vINVCURR As String = ""
                                        Dim vINVEXCH As String = ""
                                        Dim vBRAND As String = ""
                                        Dim vTARCL As String = ""
                                        Dim vTARST As String = ""
                                        Dim vCHARACT As String = ""
                                        Dim vINI_ATH As String = ""
                                        Dim vATH_NO As String = ""

                                        Dim vINVDATE As String = ""
                                        Dim vLicenseIssue As String = ""
                                        Dim vLicenseNo As String = ""

                                        For Each rdr As DataRow In dtDDEC.Rows
                                            ' The detail row's own INVNO is the key for the
                                            ' tblINV_DET check and insert below.
                                            vINVNO = rdr("INVNO").ToString
                                            Try
                                                ' An unparsable INVDATE sets vINVDATE to "", which
                                                ' also decides the header update after this loop.
                                                vINVDATE = CDate(rdr("INVDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                                            Catch ex As Exception
                                                vINVDATE = ""
                                            End Try
                                            vINVITEM = rdr("ITEM").ToString
                                            vPRODUCT_ID = rdr("PRODUCT_ID").ToString
                                            ' The three description parts are joined with no
                                            ' separator, so "AB" and "CD" give "ABCD".
                                            vDES1 = rdr("DES1").ToString & rdr("DES2").ToString & rdr("DES3").ToString
                                            vTHDES1 = rdr("THDES1").ToString & rdr("THDES2").ToString & rdr("THDES3").ToString
                                            If rdr("QTY").ToString = "" Then
                                                vQTY = "0"
                                            Else
                                                vQTY = rdr("QTY").ToString
                                            End If
                                            vQTYU = rdr("QTYU").ToString
                                            If rdr("WEIGHT").ToString = "" Then
                                                vWEIGHT = "0"
                                            Else
                                                vWEIGHT = rdr("WEIGHT").ToString
                                            End If
                                            vWEIGHTU = rdr("WEIGHTU").ToString
                                            ' The export source names the package columns NUMPKG
                                            ' and UNITPKG, while the import source uses
                                            ' NUM_PACKITEM and UNIT_PACKITEM.
                                            If rdr("NUMPKG").ToString = "" Then
                                                vNUM_PACKITEM = "0"
                                            Else
                                                vNUM_PACKITEM = rdr("NUMPKG").ToString
                                            End If
                                            vUNIT_PACKITEM = rdr("UNITPKG").ToString
                                            If rdr("AMTF").ToString = "" Then
                                                vAMTF = "0"
                                            Else
                                                vAMTF = rdr("AMTF").ToString
                                            End If
                                            If rdr("AMTB").ToString = "" Then
                                                vAMTB = "0"
                                            Else
                                                vAMTB = rdr("AMTB").ToString
                                            End If
                                            vORICTRY = rdr("ORICTRY").ToString
                                            vPURCTY = rdr("PURCTY").ToString
                                            vINVCURR = rdr("INVCURR").ToString
                                            vINVEXCH = rdr("INVEXCH").ToString
                                            vBRAND = rdr("BRAND").ToString
                                            vTARCL = rdr("TARCL").ToString
                                            vTARST = rdr("TARST").ToString

                                            Dim dsProduct As New DataSet
                                            Dim dtProduct As New DataTable
                                            ' The export product lookup matches on PRODUCT_ID
                                            ' alone. The import lookup also filters on CMCODE.
                                            Dim strProduct As String = "Select * from PRODUCT Where PRODUCT_ID = '" & SqlText(Trim(vPRODUCT_ID)) & "'"

                                            dsProduct = Conn.SelectDataset(strProduct, "Product", SqlPaperConn)
                                            dtProduct = dsProduct.Tables("Product")
                                            If dtProduct.Rows.Count > 0 Then
                                                For Each dregPro As DataRow In dtProduct.Rows
                                                    ' Only for a company whose tax ID equals this fixed
                                                    ' value are the characteristic and license fields
                                                    ' set. For any other company, when the product
                                                    ' exists, they keep what an earlier detail row of
                                                    ' the same invoice left, or stay empty.
                                                    If Trim(vTaxID_S) = "0105500000001" Then
                                                        vINI_ATH = dregPro("THDES1").ToString
                                                        vLicenseIssue = "0994000000001"
                                                        vLicenseNo = "U1CM00000000000000001A"
                                                    End If
                                                Next
                                            Else
                                                vINI_ATH = ""
                                                vLicenseIssue = ""
                                                vLicenseNo = ""
                                            End If

                                            Dim tbTaxProd As String
                                            ' The existence check filters on sTaxNo, while the
                                            ' insert below stores vTaxID_S as TaxNo.
                                            tbTaxProd = "select * from tblProduct where ProductID = '" & SqlText(vPRODUCT_ID) & "' and TaxNo = '" & SqlText(sTaxNo) & "'"
                                            ds = Conn.SelectDataset(tbTaxProd, "tblProduct", SqlConn)
                                            dt = ds.Tables("tblProduct")
                                            ' An existing product row is left unchanged in export.
                                            If dt.Rows.Count > 0 Then
                                            Else
                                                ' A failed product insert is ignored, so the detail
                                                ' row is still written and the run goes on.
                                                Try
                                                    Dim queryProduct As String
                                                    queryProduct = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo)"
                                                    ' The restricted-goods and dangerous-goods columns
                                                    ' are written empty, and Characteristic gets
                                                    ' vINI_ATH.
                                                    queryProduct = queryProduct & "values('" & SqlText(vTaxID_S) & "','" & SqlText(vPRODUCT_ID) & "','','" & SqlText(vTARCL) & "','" & SqlText(vTARST) & "','" & vTHDES1.Replace("'", "''") & "','" & vDES1.Replace("'", "''") & "','','','" & vBRAND.Replace("'", "''") & "','','" & SqlText(vINI_ATH) & "','" & SqlText(vORICTRY) & "','" & SqlText(vLicenseIssue) & "','" & SqlText(vLicenseNo) & "')"
                                                    Conn.Update_Insert_Delete_Data(queryProduct, SqlConn)
                                                Catch ex As Exception

                                                End Try
                                            End If

                                            Dim cntDET As Integer = 0

                                            ' A detail line counts as present when INVNO and
                                            ' INVITEM match. INVITEM is compared here as quoted
                                            ' text.
                                            cntDET = Conn.SelectData("Select * from tblINV_DET Where INVNO = '" & SqlText(vINVNO) & "' and INVITEM = '" & SqlText(vINVITEM) & "'", "cntD", SqlConn)

                                            ' Only missing lines are inserted. Existing tblINV_DET
                                            ' rows are not updated in export.
                                            If cntDET <= 0 Then
                                                queryINV_DET = "INSERT INTO tblINV_DET(INVNO,INVITEM,INVDATE,THDESC,ENDESC,BRAND,TARCL,TARST,QTY,QTYU,[WEIGHT],[WEIGHTU],[NUMPKG],[UNITPKG],[ORICTRY],[PURCTY],[AMTF],[INVCURR],[INVEXCH],[AMTB],PRODUCTID,LicenseIssue,LicenseNo,Characteristic)"
                                                ' Unlike the import insert, this one also writes
                                                ' LicenseIssue and LicenseNo. Characteristic again
                                                ' comes from vINI_ATH.
                                                queryINV_DET = queryINV_DET & "VALUES('" & SqlText(vINVNO) & "'," & SqlNumber(vINVITEM) & ",'" & SqlText(vINVDATE) & "','" & vTHDES1.Replace("'", "''") & "','" & vDES1.Replace("'", "''") & "','" & vBRAND.Replace("'", "''") & "','" & SqlText(vTARCL) & "','" & SqlText(vTARST) & "'," & SqlNumber(vQTY) & ",'" & SqlText(vQTYU) & "'," & SqlNumber(vWEIGHT) & ",'" & SqlText(vWEIGHTU) & "'," & SqlNumber(vNUM_PACKITEM) & ",'" & SqlText(vUNIT_PACKITEM) & "','" & SqlText(vORICTRY) & "','" & SqlText(vPURCTY) & "'," & SqlNumber(vAMTF) & ",'" & SqlText(vINVCURR) & "'," & SqlNumber(vINVEXCH) & "," & SqlNumber(vAMTB) & ",'" & SqlText(vPRODUCT_ID) & "','" & SqlText(vLicenseIssue) & "','" & SqlText(vLicenseNo) & "','" & SqlText(vINI_ATH) & "')"
                                                Conn.Update_Insert_Delete_Data(queryINV_DET, SqlConn)
                                            End If
                                        Next

                                        ' After the loop, vINVDATE holds the last detail row's
                                        ' date. When that row's date failed to parse, the header
                                        ' is not updated, even if earlier rows had a date.
                                        If vINVDATE = "" Then
                                        Else
                                            queryHDEC = "Update tblINV_HDR Set INVDATE = '" & SqlText(vINVDATE) & "' Where INVNO = '" & SqlText(vInvNo) & "'"
                                            Conn.Update_Insert_Delete_Data(queryHDEC, SqlConn)
                                        End If
                                    End If
                                Next
                            Next

                        End If

                        Conn.CloseConnection(SqlConn)
                        Conn.CloseConnection(SqlPaperConn)
                    End If
                Next
                ' Shown once, after every ticked row has been processed.
                MessageBox.Show("Import Data From EzyPlus Completed", "Completed")
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
                Conn.CloseConnection(SqlPaperConn)
                MsgBox(ex.ToString)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Copies each ticked import reference. Headers are inserted or refreshed, and permits from
    ''' PRODUCT_PERMIT2 are inserted or refreshed in tblINV_ATH. tblProduct and tblINV_DET rows are
    ''' also inserted or updated, so running the save again overwrites local rows with the current
    ''' source values.
    ''' </summary>
    Private Sub SaveImport()
        Dim i As Integer = 0

        If lsImDecl.CheckedItems.Count > 0 Then
            Try
                For i = 0 To lsImDecl.Items.Count - 1
                    If lsImDecl.Items(i).Checked = True Then
                        Dim refno As String = ""
                        Dim vDocType As String = ""

                        refno = lsImDecl.Items(i).SubItems(5).Text()
                        vDocType = lsImDecl.Items(i).SubItems(6).Text()

                        SqlPaperConn = Conn.OpenConnection(ConStrIM)
                        SqlConn = Conn.OpenConnection(StrConn)

                        ' Selects the HDEC LOAD_PORT besides the invoice header columns. It feeds
                        ' vCompName and, through the header insert and update, the DISC_PORT
                        ' column.
                        strsql = "Select hin.*,hd.DEPAR_DATE,hd.LOAD_PORT from HDEC hd,INV_HDR hin Where hd.Refno = hin.Refno and hin.REFNO = '" & SqlText(refno) & "' "
                        ds = Conn.SelectDataset(strsql, "HDEC", SqlPaperConn)
                        dt = ds.Tables("HDEC")

                        If dt.Rows.Count > 0 Then

                            Dim dsDDEC As New DataSet
                            Dim dtDDEC As New DataTable

                            Dim strDDECSql As String = ""

                            Dim queryDDEC As String = ""
                            Dim queryHDEC As String = ""
                            Dim vINVNO_S As String = ""

                            Dim vInvNo As String = ""
                            Dim vExim As String = ""
                            Dim vCMCODE_S As String = ""
                            Dim vTaxID_S As String = ""
                            Dim vCompBranc_S As String = ""
                            Dim vCompName_S As String = ""
                            Dim vPurcty_S As String = ""
                            Dim vDesc_S As String = ""
                            Dim vLoadPort_S As String = ""
                            Dim vDiscPort_S As String = ""
                            Dim vCompName As String = ""

                            ' vINVNO_S is declared outside this loop and is not cleared, so with
                            ' several header rows for one reference the invoice list keeps
                            ' growing.
                            For Each dr In dt.Rows

                                Try
                                    vExim = CDate(dr("EXIMDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                                Catch ex As Exception
                                    vExim = ""
                                End Try
                                vCMCODE_S = dr("CMCODE").ToString
                                'Find Company

                                Dim dsCMCODE As New DataSet
                                Dim dtCMCODE As New DataTable

                                Dim SqlCompany As String = "Select * From COMPANY Where CMCODE = '" & SqlText(vCMCODE_S) & "'"
                                dsCMCODE = Conn.SelectDataset(SqlCompany, "CMCODE", SqlPaperConn)
                                dtCMCODE = dsCMCODE.Tables("CMCODE")
                                ' With several company rows, the last one wins. With none, tax ID,
                                ' branch and name become empty, and the branch is later padded to
                                ' "000000".
                                If dtCMCODE.Rows.Count > 0 Then
                                    For Each rImp As DataRow In dtCMCODE.Rows
                                        vTaxID_S = rImp("TAX_ID").ToString
                                        vCompBranc_S = FullZeroRunning(rImp("BRANCH_NO").ToString, 6)
                                        vCompName_S = rImp("PREFIX_TH").ToString & rImp("THAIDESCR").ToString
                                    Next
                                Else
                                    vTaxID_S = ""
                                    vCompBranc_S = ""
                                    vCompName_S = ""
                                End If
                                vDesc_S = dr("VESNAME1").ToString
                                ' For import, PUR_CO gets DESCTRY, DES_CO gets the fixed "TH", the
                                ' header LOAD_PORT column gets an empty string, and DISC_PORT gets
                                ' the HDEC LOAD_PORT.
                                vPurcty_S = dr("DESCTRY").ToString
                                vLoadPort_S = "TH"
                                vDiscPort_S = ""
                                vCompName = dr("LOAD_PORT").ToString

                                Dim dsInvNo As New DataSet
                                Dim dtInvNo As New DataTable
                                ' Invoice numbers come from the distinct INVNO values in the
                                ' source detail rows, not from the header's INVNO text. For
                                ' example, rows with A, A and B give "A,B".
                                Dim strInvNo As String = "select distinct INVNO from INV_DET Where REFNO = '" & SqlText(refno) & "'"
                                dsInvNo = Conn.SelectDataset(strInvNo, "InvDetail", SqlPaperConn)
                                dtInvNo = dsInvNo.Tables("InvDetail")
                                If dtInvNo.Rows.Count > 0 Then
                                    For Each dr2 As DataRow In dtInvNo.Rows
                                        If Trim(vINVNO_S) = "" Then
                                            vINVNO_S = Trim(dr2("INVNO").ToString)
                                        Else
                                            vINVNO_S = vINVNO_S & "," & Trim(dr2("INVNO").ToString)
                                        End If
                                    Next
                                End If

                                Dim arrInv() As String = Split(vINVNO_S, ",")
                                Dim iArr As Integer = 0
                                For iArr = 0 To arrInv.Length - 1
                                    vInvNo = Trim(arrInv(iArr))
                                    If Trim(vInvNo) <> "" Then
                                        Dim cntHdr As Integer = 0
                                        cntHdr = Conn.SelectData("Select * from tblINV_HDR Where INVNO = '" & SqlText(vInvNo) & "'", "cnt", SqlConn)

                                        ' A missing header is inserted. An existing header is
                                        ' updated instead, so the import save can refresh headers
                                        ' that the export save would leave alone.
                                        If cntHdr <= 0 Then
                                            queryHDEC = "Insert Into tblINV_HDR(INVNO, COMP_NAME, DEPAR_DATE, COMP_TAX, COMP_BRANC, VES_NAME, PUR_CO, DES_CO, LOAD_PORT, DISC_PORT)"
                                            queryHDEC = queryHDEC & "values('" & SqlText(vInvNo) & "','" & SqlText(vCompName_S) & "','" & SqlText(vExim) & "','" & SqlText(vTaxID_S) & "','" & SqlText(FullZeroRunning(vCompBranc_S, 6)) & "','" & SqlText(vDesc_S) & "','" & SqlText(vPurcty_S) & "','" & SqlText(vLoadPort_S) & "','" & SqlText(vDiscPort_S) & "','" & SqlText(vCompName) & "')"
                                            Conn.Update_Insert_Delete_Data(queryHDEC, SqlConn)
                                        Else
                                            ' The update rewrites the date, vessel and port
                                            ' columns with the same mapping as the insert, but
                                            ' leaves COMP_NAME, COMP_TAX and COMP_BRANC unchanged.
                                            queryHDEC = " update tblINV_HDR Set DEPAR_DATE = '" & SqlText(vExim) & "', VES_NAME = '" & SqlText(vDesc_S) & "', PUR_CO = '" & SqlText(vPurcty_S) & "', DES_CO = '" & SqlText(vLoadPort_S) & "', LOAD_PORT = '" & SqlText(vDiscPort_S) & "', DISC_PORT = '" & SqlText(vCompName) & "'"
                                            queryHDEC = queryHDEC & " where INVNO = '" & SqlText(vInvNo) & "'"
                                            Conn.Update_Insert_Delete_Data(queryHDEC, SqlConn)
                                        End If

                                        strDDECSql = "Select ind.* From INV_DET ind Where ind.REFNO = '" & SqlText(refno) & "' and ind.INVNO = '" & SqlText(vInvNo) & "' "
                                        dsDDEC = Conn.SelectDataset(strDDECSql, "DDEC", SqlPaperConn)
                                        dtDDEC = dsDDEC.Tables("DDEC")

                                        Dim queryINV_DET As String = ""
                                        Dim vINVITEM As String = ""
                                        Dim vPRODUCT_ID As String = ""
                                        Dim vDES1 As String = ""
                                        Dim vTHDES1 As String = ""
                                        Dim vQTY As String = ""
                                        Dim vQTYU As String = ""
                                        Dim vWEIGHT As String = ""
                                        Dim vWEIGHTU As String = ""
                                        Dim vNUM_PACKITEM As String = ""
                                        Dim vUNIT_PACKITEM As String = ""
                                        Dim vAMTF As String = ""
                                        Dim vAMTB As String = ""
                                        Dim vORICTRY As String = ""
                                        Dim vPURCTY As String = ""
                                        Dim vINVCURR As String = ""
                                        Dim vINVEXCH As String = ""
                                        Dim vBRAND As String = ""
                                        Dim vTARCL As String = ""
                                        Dim vTARST As String = ""
                                        Dim vCHARACT As String = ""
                                        Dim vINI_ATH As String = ""
                                        Dim vATH_NO As String = ""

                                        Dim vINVDATE As String = ""
                                        Dim vLicenseIssue As String = ""
                                        Dim vLicenseNo As String = ""

                                        For Each rdr As DataRow In dtDDEC.Rows
                                            vINVNO = rdr("INVNO").ToString
                                            Try
                                                ' Unlike export, a failed parse keeps the previous
                                                ' row's date. The header then gets the last date
                                                ' that did parse within this invoice.
                                                vINVDATE = CDate(rdr("INVDATE").ToString).ToString("yyyy-MM-dd HH:mm:ss")
                                            Catch ex As Exception
                                            End Try
                                            vINVITEM = rdr("ITEM").ToString
                                            vPRODUCT_ID = rdr("PRODUCT_ID").ToString
                                            vDES1 = rdr("DES1").ToString & rdr("DES2").ToString & rdr("DES3").ToString
                                            vTHDES1 = rdr("THDES1").ToString & rdr("THDES2").ToString & rdr("THDES3").ToString
                                            ' Empty numeric source fields become "0" before
                                            ' SqlNumber. INVITEM and INVEXCH have no default, and
                                            ' a blank value becomes NULL in SqlNumber.
                                            If rdr("QTY").ToString = "" Then
                                                vQTY = "0"
                                            Else
                                                vQTY = rdr("QTY").ToString
                                            End If
                                            vQTYU = rdr("QTYU").ToString
                                            If rdr("WEIGHT").ToString = "" Then
                                                vWEIGHT = "0"
                                            Else
                                                vWEIGHT = rdr("WEIGHT").ToString
                                            End If
                                            vWEIGHTU = rdr("WEIGHTU").ToString
                                            If rdr("NUM_PACKITEM").ToString = "" Then
                                                vNUM_PACKITEM = "0"
                                            Else
                                                vNUM_PACKITEM = rdr("NUM_PACKITEM").ToString
                                            End If
                                            vUNIT_PACKITEM = rdr("UNIT_PACKITEM").ToString
                                            If rdr("AMTF").ToString = "" Then
                                                vAMTF = "0"
                                            Else
                                                vAMTF = rdr("AMTF").ToString
                                            End If
                                            If rdr("AMTB").ToString = "" Then
                                                vAMTB = "0"
                                            Else
                                                vAMTB = rdr("AMTB").ToString
                                            End If

                                            ' The origin column takes the source PURCTY, and the
                                            ' purchase country is written empty.
                                            vORICTRY = rdr("PURCTY").ToString
                                            vPURCTY = ""
                                            vINVCURR = rdr("INVCURR").ToString
                                            vINVEXCH = rdr("INVEXCH").ToString
                                            vBRAND = rdr("BRAND").ToString
                                            vTARCL = rdr("TARCL").ToString
                                            vTARST = rdr("TARST").ToString

                                            Dim dsProduct As New DataSet
                                            Dim dtProduct As New DataTable
                                            ' The characteristic comes from the product row for
                                            ' this company's CMCODE. With several rows the last
                                            ' one wins, and with none it is empty.
                                            Dim strProduct As String = "Select * from PRODUCT Where PRODUCT_ID = '" & SqlText(Trim(vPRODUCT_ID)) & "' and CMCODE = '" & SqlText(vCMCODE_S) & "'"

                                            dsProduct = Conn.SelectDataset(strProduct, "Product", SqlPaperConn)
                                            dtProduct = dsProduct.Tables("Product")
                                            If dtProduct.Rows.Count > 0 Then
                                                For Each dregPro As DataRow In dtProduct.Rows
                                                    vCHARACT = dregPro("CHARACT").ToString
                                                Next
                                            Else
                                                vCHARACT = ""
                                            End If


                                            ' Reuses the product variables for the permit lookup.
                                            ' After this block, vLicenseIssue and vLicenseNo hold
                                            ' the last permit row's values, or are empty when
                                            ' there are none, and tblProduct receives them.
                                            strProduct = "Select * from PRODUCT_PERMIT2 Where PRODUCT_ID = '" & SqlText(Trim(vPRODUCT_ID)) & "' and CMCODE = '" & SqlText(vCMCODE_S) & "'"
                                            dsProduct = Conn.SelectDataset(strProduct, "PERMIT2", SqlPaperConn)
                                            dtProduct = dsProduct.Tables("PERMIT2")
                                            If dtProduct.Rows.Count > 0 Then
                                                For Each dregPer2 As DataRow In dtProduct.Rows
                                                    vLicenseIssue = dregPer2("PERMITISSUE").ToString
                                                    vLicenseNo = dregPer2("PERMITNO").ToString
                                                    Dim query As String
                                                    query = ""

                                                    ' A permit is keyed by invoice, product and issuer.
                                                    ' A new one is inserted, and for an existing one
                                                    ' only its number is refreshed.
                                                    If Conn.SelectData("Select * from tblINV_ATH Where INVOICE = '" & SqlText(vINVNO) & "' and PRODUCT_ID = '" & SqlText(vPRODUCT_ID) & "' and LicenseIssue = '" & SqlText(vLicenseIssue) & "'", "ccc", SqlConn) <= 0 Then
                                                        query = "Insert INTO tblINV_ATH(INVOICE,PRODUCT_ID,LicenseIssue,LicenseNo)"
                                                        query = query & "values('" & SqlText(vINVNO) & "','" & SqlText(vPRODUCT_ID) & "','" & SqlText(vLicenseIssue) & "','" & SqlText(vLicenseNo) & "')"
                                                        Conn.Update_Insert_Delete_Data(query, SqlConn)
                                                    Else
                                                        query = "Update tblINV_ATH Set LicenseNo = '" & SqlText(vLicenseNo) & "' "
                                                        query = query & " Where INVOICE = '" & SqlText(vINVNO) & "' and PRODUCT_ID = '" & SqlText(vPRODUCT_ID) & "' and LicenseIssue = '" & SqlText(vLicenseIssue) & "'"
                                                        Conn.Update_Insert_Delete_Data(query, SqlConn)
                                                    End If
                                                Next
                                            Else
                                                vLicenseIssue = ""
                                                vLicenseNo = ""
                                            End If

                                            Dim tbTaxProd As String
                                            tbTaxProd = "select * from tblProduct where ProductID = '" & SqlText(vPRODUCT_ID) & "' and TaxNo = '" & SqlText(sTaxNo) & "'"
                                            ds = Conn.SelectDataset(tbTaxProd, "tblProduct", SqlConn)
                                            dt = ds.Tables("tblProduct")
                                            ' Same existence check as export, on sTaxNo. Here an
                                            ' existing product row gets its characteristic, origin
                                            ' and license fields overwritten.
                                            If dt.Rows.Count > 0 Then
                                                Dim queryProduct As String
                                                queryProduct = "Update tblProduct Set Characteristic = '" & vCHARACT.Replace("'", "''") & "',OriginCN = '" & SqlText(vORICTRY) & "',LicenseIssue = '" & SqlText(vLicenseIssue) & "',LicenseNo = '" & SqlText(vLicenseNo) & "'"
                                                queryProduct = queryProduct & " where ProductID = '" & SqlText(vPRODUCT_ID) & "' and TaxNo = '" & SqlText(sTaxNo) & "'"
                                                Conn.Update_Insert_Delete_Data(queryProduct, SqlConn)
                                            Else
                                                ' A failed product insert is ignored, so the invoice
                                                ' line below is still processed.
                                                Try
                                                    Dim queryProduct As String
                                                    queryProduct = "Insert INTO tblProduct(TaxNo, ProductID, RestrictedGoodsCode, TariffCode, StatisticalCode, DescTH, DescEN, DGDescTH, DGDescEN, BrandName, DGGoodsInform,Characteristic,OriginCN,LicenseIssue,LicenseNo)"
                                                    queryProduct = queryProduct & "values('" & SqlText(vTaxID_S) & "','" & SqlText(vPRODUCT_ID) & "','','" & SqlText(vTARCL) & "','" & SqlText(vTARST) & "','" & vTHDES1.Replace("'", "''") & "','" & vDES1.Replace("'", "''") & "','','','" & vBRAND.Replace("'", "''") & "','','" & vCHARACT.Replace("'", "''") & "','" & SqlText(vORICTRY) & "','" & SqlText(vLicenseIssue) & "','" & SqlText(vLicenseNo) & "')"
                                                    Conn.Update_Insert_Delete_Data(queryProduct, SqlConn)
                                                Catch ex As Exception

                                                End Try
                                            End If

                                            Dim cntDET As Integer = 0

                                            cntDET = Conn.SelectData("Select * from tblINV_DET Where INVNO = '" & SqlText(vINVNO) & "' and INVITEM = '" & SqlText(vINVITEM) & "'", "cntD", SqlConn)

                                            If cntDET <= 0 Then
                                                ' Unlike the export insert, this one has no license
                                                ' columns. Characteristic comes from the PRODUCT
                                                ' lookup.
                                                queryINV_DET = "INSERT INTO tblINV_DET(INVNO,INVITEM,INVDATE,THDESC,ENDESC,BRAND,TARCL,TARST,QTY,QTYU,WEIGHT,WEIGHTU,NUMPKG,UNITPKG,ORICTRY,PURCTY,AMTF,INVCURR,INVEXCH,AMTB,PRODUCTID,Characteristic)"
                                                queryINV_DET = queryINV_DET & "VALUES('" & SqlText(vINVNO) & "'," & SqlNumber(vINVITEM) & ",'" & SqlText(vINVDATE) & "','" & vTHDES1.Replace("'", "''") & "','" & vDES1.Replace("'", "''") & "','" & vBRAND.Replace("'", "''") & "','" & SqlText(vTARCL) & "','" & SqlText(vTARST) & "'," & SqlNumber(vQTY) & ",'" & SqlText(vQTYU) & "'," & SqlNumber(vWEIGHT) & ",'" & SqlText(vWEIGHTU) & "'," & SqlNumber(vNUM_PACKITEM) & ",'" & SqlText(vUNIT_PACKITEM) & "','" & SqlText(vORICTRY) & "','" & SqlText(vPURCTY) & "'," & SqlNumber(vAMTF) & ",'" & SqlText(vINVCURR) & "'," & SqlNumber(vINVEXCH) & "," & SqlNumber(vAMTB) & ",'" & SqlText(vPRODUCT_ID) & "','" & vCHARACT.Replace("'", "''") & "')"
                                                Conn.Update_Insert_Delete_Data(queryINV_DET, SqlConn)
                                            Else
                                                ' Overwrites every data column of the existing line.
                                                ' The WHERE compares INVITEM as a number built by
                                                ' SqlNumber, while the existence check above
                                                ' compared it as text.
                                                queryINV_DET = "Update tblINV_DET Set INVDATE = '" & SqlText(vINVDATE) & "',THDESC = '" & vTHDES1.Replace("'", "''") & "',ENDESC = '" & vDES1.Replace("'", "''") & "',BRAND = '" & vBRAND.Replace("'", "''") & "',TARCL = '" & SqlText(vTARCL) & "',TARST = '" & SqlText(vTARST) & "'"
                                                queryINV_DET = queryINV_DET & ",QTY = " & SqlNumber(vQTY) & ",QTYU = '" & SqlText(vQTYU) & "',WEIGHT = " & SqlNumber(vWEIGHT) & ",WEIGHTU = '" & SqlText(vWEIGHTU) & "',NUMPKG = " & SqlNumber(vNUM_PACKITEM) & ",UNITPKG = '" & SqlText(vUNIT_PACKITEM) & "',ORICTRY = '" & SqlText(vORICTRY) & "',PURCTY = '" & SqlText(vPURCTY) & "',AMTF = " & SqlNumber(vAMTF)
                                                queryINV_DET = queryINV_DET & ",INVCURR = '" & SqlText(vINVCURR) & "',INVEXCH = " & SqlNumber(vINVEXCH) & ",AMTB = " & SqlNumber(vAMTB) & ",PRODUCTID = '" & SqlText(vPRODUCT_ID) & "',Characteristic = '" & vCHARACT.Replace("'", "''") & "' "
                                                queryINV_DET = queryINV_DET & " Where invno = '" & SqlText(vINVNO) & "' and INVITEM = " & SqlNumber(vINVITEM)
                                                Conn.Update_Insert_Delete_Data(queryINV_DET, SqlConn)
                                            End If
                                        Next

                                        ' Sets the header's INVDATE from the last date gathered
                                        ' for this invoice. Nothing is written when no detail row
                                        ' had a parsable date.
                                        If vINVDATE = "" Then
                                        Else
                                            queryHDEC = "Update tblINV_HDR Set INVDATE = '" & SqlText(vINVDATE) & "' Where INVNO = '" & SqlText(vInvNo) & "'"
                                            Conn.Update_Insert_Delete_Data(queryHDEC, SqlConn)
                                        End If
                                    End If
                                Next
                            Next

                        End If

                        Conn.CloseConnection(SqlConn)
                        Conn.CloseConnection(SqlPaperConn)
                    End If
                Next
                ' Shown once, after every ticked row has been processed.
                MessageBox.Show("Import Data From EzyPlus Completed", "Completed")
            Catch ex As Exception
                Conn.CloseConnection(SqlConn)
                Conn.CloseConnection(SqlPaperConn)
                MsgBox(ex.ToString)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Closes the form. Connections are opened and closed inside each routine, so none stays open
    ''' here.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
End Class
