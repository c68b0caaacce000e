' Reads one customs declaration XML file and copies its data into two list views on the form: one
' row per invoice goes into lsDeclControl, and one row per goods line goes into lsDeclDetail.
' sCase is tested right after checkFileT runs and picks the import ("IM") or export ("EX") layout;
' any other value parses nothing. Each branch reads the header sections first, then adds the
' invoice rows, and only then builds the detail rows, because each detail row looks up its invoice
' date in the control rows already listed. The source file is deleted at the end unless the method
' leaves early.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports Interop.Shell32
Imports System.Xml

Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' strFiles must be the full path of the XML file. Load fails on malformed XML, and an
    ''' unguarded Item(...).InnerText fails when a required element is absent. Either failure ends
    ''' the method before Kill, so the file stays on disk.
    ''' </summary>
    Private Sub ReadXMLS(ByVal declar_No As String, ByVal strFiles As String, ByVal strPath As String)
        Dim rStr() As String
        Dim isValid As Boolean = True
        Dim h As Integer = 0
        Dim errStr As String = ""
        ' checkFileT receives both the file and its folder. The branch taken below depends on the
        ' value of sCase once that call returns.
        checkFileT(strFiles, strPath)
        ' Import layout: every XPath in this branch starts at the CustomsImportDeclaration root
        ' element.
        If sCase = "IM" Then 'Case IM
            Dim xmlDoc As New XmlDocument
            Dim node As XmlNode
            Dim nodeDTL As XmlNode
            Dim nodes As XmlNodeList
            Dim NodeDetail As XmlNodeList
            xmlDoc.Load(strFiles)
            Dim DocumentType As String = ""
            Dim ReferenceNumber As String
            Dim ImportTaxIncentivesID As String = ""
            Dim ExportTaxIncentivesID As String = ""
            ' If several DocumentControl elements exist, each pass overwrites the values, so the
            ' last one decides DocumentType. If there are none, DocumentType stays empty and falls
            ' through to the warning branch below.
            nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/DocumentControl")
            If nodes.Count > 0 Then
                For Each node In nodes
                    ' Item returns Nothing when the child element is missing, so reading InnerText
                    ' here raises an exception and ends the whole import.
                    DocumentType = node.Item("DocumentType").InnerText
                    ReferenceNumber = node.Item("ReferenceNumber").InnerText
                Next
            End If
            ' UCase makes the letter types case-insensitive, so a file typed "c" takes the same
            ' branch as "C". Only 0, A, C and P go on to parsing.
            If UCase(DocumentType) = "0" Then
                nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
                If nodes.Count > 0 Then
                    For Each node In nodes
                        ' The Try lets a Detail without ImportTaxIncentivesID be skipped silently.
                        ' The value kept is the one from the last Detail that has the element.
                        Try
                            ImportTaxIncentivesID = node.Item("ImportTaxIncentivesID").InnerText
                        Catch
                        End Try
                    Next
                End If
                If Not ImportTaxIncentivesID = "" Then
                End If
            ElseIf UCase(DocumentType) = "A" Then
                nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
                If nodes.Count > 0 Then
                    For Each node In nodes
                        Try
                            ImportTaxIncentivesID = node.Item("ImportTaxIncentivesID").InnerText
                        Catch
                        End Try
                    Next
                End If
                If Not ImportTaxIncentivesID = "" Then
                End If
            ElseIf UCase(DocumentType) = "C" OrElse UCase(DocumentType) = "P" Then
                ' For types C and P the export incentive ID is read from DocumentControl without a
                ' guard, so these files must carry that element.
                nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/DocumentControl")
                If nodes.Count > 0 Then
                    For Each node In nodes
                        ExportTaxIncentivesID = node.Item("ExportTaxIncentivesID").InnerText
                    Next
                End If
                If Not ExportTaxIncentivesID = "" Then
                    SqlConn = Conn.OpenConnection("")
                    Conn.CloseConnection(SqlConn)
                End If
            Else
                ' Any other type, including an empty one, shows the warning and returns before
                ' either list is filled and before the file is deleted.
                MessageBox.Show("Import XML File ใบขนขาเข้า ไม่ใช้ Type C หรือ Type 0 กรุณาตรวจสอบ", "Warning!!!")
                Exit Sub
            End If
            ' Empty strings stand for "not present" and reach the list as blank cells when an
            ' optional element is missing.
            Dim ArrivalDate As String = ""
            Dim ImporterName As String = ""
            Dim BranchName As String = ""
            Dim TaxID As String = ""
            Dim TranModeType As String = "U"
            Dim EnTransName As String = ""
            Dim DischargePort As String = ""
            Dim ReleasePort As String = ""
            Dim OrgCountry As String = ""
            Dim ConCountry As String = ""
            Dim VesselName As String = ""
            Dim BatchNo As String = ""
            Dim InvDate As String = ""
            ' Importer must carry TaxNumber, Branch, ThaiName and EnglishName, because all four
            ' reads are unguarded. With several Importer elements, the last one wins.
            nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/DocumentControl/Importer")
            If nodes.Count > 0 Then
                For Each node In nodes
                    TaxID = node.Item("TaxNumber").InnerText
                    BranchName = node.Item("Branch").InnerText
                    ImporterName = node.Item("ThaiName").InnerText
                    EnTransName = node.Item("EnglishName").InnerText
                Next
            End If

            ' ArrivalDate and VesselName are both required whenever a BorderTransportMeans element
            ' exists. If the element is absent, both stay empty.
            nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/DocumentControl/BorderTransportMeans")
            If nodes.Count > 0 Then
                For Each node In nodes
                    ArrivalDate = node.Item("ArrivalDate").InnerText
                    VesselName = node.Item("VesselName").InnerText
                Next
            End If
            ' These four ports and country codes are optional. Each is copied only when present,
            ' so a missing one leaves an empty cell.
            nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/DocumentControl")
            If nodes.Count > 0 Then
                For Each node In nodes
                    If Not node.Item("DischargePort") Is Nothing Then
                        DischargePort = node.Item("DischargePort").InnerText
                    End If
                    If Not node.Item("ReleasePort") Is Nothing Then
                        ReleasePort = node.Item("ReleasePort").InnerText
                    End If
                    If Not node.Item("OriginCountryCode") Is Nothing Then
                        OrgCountry = node.Item("OriginCountryCode").InnerText
                    End If
                    If Not node.Item("ConsignmentCountryCode") Is Nothing Then
                        ConCountry = node.Item("ConsignmentCountryCode").InnerText
                    End If
                Next
            End If
            ' Adds one control row per Invoice element. The header values repeat in every row, and
            ' only BatchNo and InvDate vary. A missing Number or Date keeps the previous invoice's
            ' value: invoices (N1, D1) then (N2, no Date) give rows N1/D1 and N2/D1.
            nodes = xmlDoc.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Invoice")
            If nodes.Count > 0 Then
                For Each node In nodes
                    If Not node.Item("Number") Is Nothing Then
                        BatchNo = node.Item("Number").InnerText
                    End If
                    If Not node.Item("Date") Is Nothing Then
                        InvDate = node.Item("Date").InnerText
                    End If
                    ' The first column is left blank. Column 1 (invoice number) and column 2
                    ' (date) are the key and value that the detail loop below searches. In this
                    ' layout ReleasePort comes before DischargePort.
                    rStr = {"", BatchNo, InvDate, TaxID, BranchName, ImporterName, ArrivalDate, VesselName, OrgCountry, ConCountry, ReleasePort, DischargePort}
                    wItem = New ListViewItem(rStr)
                    lsDeclControl.Items.Add(wItem)
                Next
            End If

            Dim v_hscode As String = ""
            Dim v_itemno As String = ""
            Dim v_itemdesc As String = ""
            Dim v_thadesc As String = ""
            Dim v_statitor As String = ""
            Dim v_ratestatino As String = ""
            Dim v_brandname As String = ""
            Dim v_weight As String = ""
            Dim v_unitcode As String = ""
            Dim v_quantity As String = ""
            Dim v_quanunitcode As String = ""
            Dim v_orgcountry As String = ""
            ' v_actionexport and v_grossweight are never reassigned, so every detail row carries
            ' "0" and an empty cell in those columns.
            Dim v_actionexport As String = "0"
            Dim v_foreigncurr As String = ""
            Dim v_declarvalbath As String = ""
            Dim v_declarvalfore As String = ""
            Dim v_unitpricecurr As String = ""
            Dim v_exchacntrycode As String = ""
            Dim v_grossweight As String = ""
            ' Builds one detail row per goods line (Detail element), pulling values from its
            ' nested sections.
            NodeDetail = xmlDoc.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
            If NodeDetail.Count > 0 Then
                For Each nodeDTL In NodeDetail
                    ' Only the invoice number and date are reset for each line. Every other v_
                    ' value keeps the previous Detail's value when this Detail lacks the element,
                    ' so a line without TariffInfo repeats the prior line's codes.
                    BatchNo = ""
                    InvDate = ""
                    ' ProductCode is required on every Detail.
                    v_hscode = nodeDTL("ProductCode").InnerText
                    ' .//Invoice searches all descendants of this Detail, not just its direct
                    ' children. When several are found, the last one that has a Number supplies
                    ' the batch and item.
                    Dim invnd As XmlNodeList = nodeDTL.SelectNodes(".//Invoice")
                    For Each fNode As Object In invnd
                        If Not fNode.Item("Number") Is Nothing Then
                            BatchNo = fNode.Item("Number").InnerText
                            ' Item is read only when Number exists, and in that case it is
                            ' required.
                            v_itemno = fNode.Item("Item").InnerText
                            ' Scans every row now in lsDeclControl for a matching invoice number
                            ' in column 1. With rows N1/D1 and N2/D2, a line invoiced as N2 gets
                            ' D2. No match leaves the date empty, and several matches keep the
                            ' last one.
                            For i As Integer = 0 To lsDeclControl.Items.Count - 1
                                If BatchNo = lsDeclControl.Items(i).SubItems(1).Text Then
                                    InvDate = lsDeclControl.Items(i).SubItems(2).Text
                                End If
                            Next
                        End If
                    Next
                    ' Of the TariffInfo values, Code fills the rate column and Statistical fills
                    ' the statistical column. Both are optional.
                    Dim tariff As XmlNodeList = nodeDTL.SelectNodes(".//TariffInfo")
                    For Each fNode As Object In tariff
                        If Not fNode.Item("Code") Is Nothing Then
                            v_ratestatino = fNode.Item("Code").InnerText
                        End If
                        If Not fNode.Item("Statistical") Is Nothing Then
                            v_statitor = fNode.Item("Statistical").InnerText
                        End If
                    Next
                    ' The Thai and English descriptions go to separate columns, and each keeps its
                    ' old value when absent.
                    Dim desc As XmlNodeList = nodeDTL.SelectNodes(".//GoodsDescription")
                    For Each fNode As Object In desc
                        If Not fNode.Item("Thai") Is Nothing Then
                            v_thadesc = fNode.Item("Thai").InnerText
                        End If
                        If Not fNode.Item("English") Is Nothing Then
                            v_itemdesc = fNode.Item("English").InnerText
                        End If
                    Next
                    ' CurrencyCode, ExchangeRate, BrandName and OriginCountryCode are all required
                    ' inside ProductInfo. The exchange rate lands in the unit-price-currency
                    ' column, and the country column is set to the fixed "TH" once ProductInfo
                    ' exists.
                    Dim prdInfo As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo")
                    For Each fNode As Object In prdInfo
                        v_foreigncurr = fNode.Item("CurrencyCode").InnerText
                        v_unitpricecurr = fNode.Item("ExchangeRate").InnerText
                        v_brandname = fNode.Item("BrandName").InnerText
                        v_orgcountry = fNode.Item("OriginCountryCode").InnerText
                        v_exchacntrycode = "TH"
                    Next
                    ' NetWeight is read only under ProductInfo, so a weight placed elsewhere in
                    ' the Detail is ignored.
                    Dim wght As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo/NetWeight")
                    For Each fNode As Object In wght
                        If Not fNode.Item("Weight") Is Nothing Then
                            v_weight = fNode.Item("Weight").InnerText
                        End If
                        If Not fNode.Item("UnitCode") Is Nothing Then
                            v_unitcode = fNode.Item("UnitCode").InnerText
                        End If
                    Next
                    ' The path repeats Quantity because the inner Quantity value sits inside a
                    ' Quantity element.
                    Dim Qty As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo/Quantity")
                    For Each fNode As Object In Qty
                        If Not fNode.Item("Quantity") Is Nothing Then
                            v_quantity = fNode.Item("Quantity").InnerText
                        End If
                        If Not fNode.Item("UnitCode") Is Nothing Then
                            v_quanunitcode = fNode.Item("UnitCode").InnerText
                        End If
                    Next
                    ' Baht and Foreign are the declared values in local and foreign currency. Both
                    ' are optional.
                    Dim amt As XmlNodeList = nodeDTL.SelectNodes(".//InvoiceAmount")
                    For Each fNode As Object In amt
                        If Not fNode.Item("Baht") Is Nothing Then
                            v_declarvalbath = fNode.Item("Baht").InnerText
                        End If
                        If Not fNode.Item("Foreign") Is Nothing Then
                            v_declarvalfore = fNode.Item("Foreign").InnerText
                        End If
                    Next
                    ' The detail row has 22 columns in a fixed order shared with the export
                    ' layout. In this layout column 11 holds the constant "TH", while the export
                    ' layout puts the line's purchase country there.
                    rStr = {"", BatchNo, InvDate, v_itemno, v_hscode, v_itemdesc, v_thadesc, v_ratestatino, v_statitor, v_brandname, v_orgcountry,
                            v_exchacntrycode, v_quantity, v_quanunitcode, v_weight, v_unitcode, v_actionexport, v_grossweight, v_declarvalbath, v_declarvalfore,
                            v_foreigncurr, v_unitpricecurr}
                    ' wItem is a form-level field that is replaced for each row. Each Add call
                    ' receives the new ListViewItem object.
                    wItem = New ListViewItem(rStr)
                    lsDeclDetail.Items.Add(wItem)
                Next
            End If
        ElseIf sCase = "EX" Then
            Dim xmlDoc As New XmlDocument
            Dim node As XmlNode
            Dim nodeDTL As XmlNode
            Dim nodes As XmlNodeList
            Dim NodeDetail As XmlNodeList
            xmlDoc.Load(strFiles)
            Dim DocumentType As String = ""
            Dim ReferenceNumber As String
            Dim ExportTaxIncentivesID As String = ""
            ' Unlike the import branch, ExportTaxIncentivesID is read here for every type and is
            ' unguarded, so DocumentControl must contain it.
            nodes = xmlDoc.SelectNodes("/CustomsExportDeclaration/DocumentControl")
            If nodes.Count > 0 Then
                For Each node In nodes
                    DocumentType = node.Item("DocumentType").InnerText
                    ReferenceNumber = node.Item("ReferenceNumber").InnerText
                    ExportTaxIncentivesID = node.Item("ExportTaxIncentivesID").InnerText
                Next
            End If
            ' Types D, 1, B and A continue, with letters compared case-insensitively. Or evaluates
            ' all four tests, which is harmless because each is a plain comparison.
            If UCase(DocumentType) = "D" Or UCase(DocumentType) = "1" Or UCase(DocumentType) = "B" Or UCase(DocumentType) = "A" Then
            Else
                ' Leaves before anything is listed and before Kill, so the file is kept.
                MessageBox.Show("Import XML File ใบขนขาออก ไม่ใช้ Type D หรือ Type 1 กรุณาตรวจสอบ", "Warning!!!")
                Exit Sub
            End If
            ' The connection is touched only when an incentive ID is present. An empty ID skips
            ' it.
            If Not ExportTaxIncentivesID = "" Then
                SqlConn = Conn.OpenConnection("")
                Conn.CloseConnection(SqlConn)
            End If
            Dim InvDate As String = ""
            Dim ExporName As String = ""
            Dim BranchName As String = ""
            Dim TaxID As String = ""
            Dim TranModeType As String = "U"
            Dim EnTransName As String = ""
            Dim DepartureDate As String = ""
            Dim ReleasePort As String = ""
            Dim LoadPort As String = ""
            Dim OrgCountry As String = ""
            Dim DesCountry As String = ""
            Dim VesselName As String = ""
            Dim BatchNo As String = ""
            Dim InvoiceDate As String = ""

            ' Only TaxNumber, Branch and ThaiName are read, so EnTransName stays empty in this
            ' layout. All three are required.
            nodes = xmlDoc.SelectNodes("/CustomsExportDeclaration/DocumentControl/Exporter")
            If nodes.Count > 0 Then
                For Each node In nodes
                    TaxID = node.Item("TaxNumber").InnerText
                    BranchName = node.Item("Branch").InnerText
                    ExporName = node.Item("ThaiName").InnerText
                Next
            End If

            ' DepartureDate takes the place of the import ArrivalDate. Both it and VesselName are
            ' required when BorderTransportMeans exists.
            nodes = xmlDoc.SelectNodes("/CustomsExportDeclaration/DocumentControl/BorderTransportMeans")
            If nodes.Count > 0 Then
                For Each node In nodes
                    DepartureDate = node.Item("DepartureDate").InnerText
                    VesselName = node.Item("VesselName").InnerText
                Next
            End If
            nodes = xmlDoc.SelectNodes("/CustomsExportDeclaration/DocumentControl")
            ' No Count check is needed here, because For Each over an empty node list simply runs
            ' zero times.
            For Each node In nodes
                If Not node("ReleasePort") Is Nothing Then
                    ReleasePort = node("ReleasePort").InnerText
                End If
                If Not node("LoadPort") Is Nothing Then
                    LoadPort = node("LoadPort").InnerText
                End If
                ' PurchaseCountryCode fills the origin column of the control row.
                If Not node("PurchaseCountryCode") Is Nothing Then
                    OrgCountry = node("PurchaseCountryCode").InnerText
                End If
                If Not node("DestinationCountryCode") Is Nothing Then
                    DesCountry = node("DestinationCountryCode").InnerText
                End If
            Next
            ' Invoice rows follow the same carry-over rule as in the import branch. The column
            ' order ends with LoadPort, then ReleasePort.
            nodes = xmlDoc.SelectNodes("/CustomsExportDeclaration/GoodsShipment/Invoice")
            If nodes.Count > 0 Then
                For Each node In nodes
                    If Not node.Item("Number") Is Nothing Then
                        BatchNo = node.Item("Number").InnerText
                    End If
                    If Not node.Item("Date") Is Nothing Then
                        InvoiceDate = node.Item("Date").InnerText
                    End If
                    rStr = {"", BatchNo, InvoiceDate, TaxID, BranchName, ExporName, DepartureDate, VesselName, OrgCountry, DesCountry, LoadPort, ReleasePort}
                    wItem = New ListViewItem(rStr)
                    lsDeclControl.Items.Add(wItem)
                Next
            End If


            Dim v_hscode As String = ""
            Dim v_itemno As String = ""
            Dim v_itemdesc As String = ""
            Dim v_thadesc As String = ""
            Dim v_statitor As String = ""
            Dim v_ratestatino As String = ""
            Dim v_countorig As String = ""
            Dim v_brandname As String = ""
            Dim v_weight As String = ""
            Dim v_unitcode As String = ""
            Dim v_quantity As String = ""
            Dim v_quanunitcode As String = ""
            Dim v_orgcountry As String = ""
            Dim v_actionexport As String = "0"
            Dim v_foreigncurr As String = ""
            Dim v_declarvalbath As String = ""
            Dim v_declarvalfore As String = ""
            Dim v_unitpricecurr As String = ""
            Dim v_grossweight As String = ""
            NodeDetail = xmlDoc.SelectNodes("/CustomsExportDeclaration/GoodsShipment/Detail")
            If NodeDetail.Count > 0 Then
                For Each nodeDTL In NodeDetail
                    BatchNo = ""
                    InvoiceDate = ""
                    ' Each export Detail must carry both ProductCode and PurchaseCountryCode,
                    ' because both reads are unguarded.
                    v_hscode = nodeDTL("ProductCode").InnerText
                    v_countorig = nodeDTL("PurchaseCountryCode").InnerText
                    Dim invnd As XmlNodeList = nodeDTL.SelectNodes(".//Invoice")
                    For Each fNode As Object In invnd
                        If Not fNode.Item("Number") Is Nothing Then
                            BatchNo = fNode.Item("Number").InnerText
                        End If
                        ' The item number comes from the Detail's own Item element and is read
                        ' once for each Invoice found. A Detail with no Invoice keeps the previous
                        ' line's item number.
                        v_itemno = nodeDTL.Item("Item").InnerText
                        ' Same lookup as the import branch: the last control row whose column 1
                        ' matches BatchNo supplies the invoice date.
                        For i As Integer = 0 To lsDeclControl.Items.Count - 1
                            If BatchNo = lsDeclControl.Items(i).SubItems(1).Text Then
                                InvoiceDate = lsDeclControl.Items(i).SubItems(2).Text
                            End If
                        Next

                    Next
                    Dim tariff As XmlNodeList = nodeDTL.SelectNodes(".//TariffInfo")
                    For Each fNode As Object In tariff
                        If Not fNode.Item("Code") Is Nothing Then
                            v_ratestatino = fNode.Item("Code").InnerText
                        End If
                        If Not fNode.Item("Statistical") Is Nothing Then
                            v_statitor = fNode.Item("Statistical").InnerText
                        End If
                    Next
                    Dim desc As XmlNodeList = nodeDTL.SelectNodes(".//GoodsDescription")
                    For Each fNode As Object In desc
                        If Not fNode.Item("Thai") Is Nothing Then
                            v_thadesc = fNode.Item("Thai").InnerText
                        End If
                        If Not fNode.Item("English") Is Nothing Then
                            v_itemdesc = fNode.Item("English").InnerText
                        End If
                    Next
                    Dim prdInfo As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo")
                    For Each fNode As Object In prdInfo
                        v_foreigncurr = fNode.Item("CurrencyCode").InnerText
                        ' The export schema names the rate RateofExchange. No fixed "TH" is set in
                        ' this branch.
                        v_unitpricecurr = fNode.Item("RateofExchange").InnerText
                        v_brandname = fNode.Item("BrandName").InnerText
                        v_orgcountry = fNode.Item("OriginCountryCode").InnerText
                    Next
                    Dim wght As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo/NetWeight")
                    For Each fNode As Object In wght
                        If Not fNode.Item("Weight") Is Nothing Then
                            v_weight = fNode.Item("Weight").InnerText
                        End If
                        If Not fNode.Item("UnitCode") Is Nothing Then
                            v_unitcode = fNode.Item("UnitCode").InnerText
                        End If
                    Next
                    Dim Qty As XmlNodeList = nodeDTL.SelectNodes(".//ProductInfo/Quantity")
                    For Each fNode As Object In Qty
                        If Not fNode.Item("Quantity") Is Nothing Then
                            v_quantity = fNode.Item("Quantity").InnerText
                        End If
                        If Not fNode.Item("UnitCode") Is Nothing Then
                            v_quanunitcode = fNode.Item("UnitCode").InnerText
                        End If
                    Next
                    Dim amt As XmlNodeList = nodeDTL.SelectNodes(".//InvoiceAmount")
                    For Each fNode As Object In amt
                        If Not fNode.Item("Baht") Is Nothing Then
                            v_declarvalbath = fNode.Item("Baht").InnerText
                        End If
                        If Not fNode.Item("Foreign") Is Nothing Then
                            v_declarvalfore = fNode.Item("Foreign").InnerText
                        End If
                    Next
                    ' Column 11 receives this line's PurchaseCountryCode, keeping the 22-column
                    ' order used by the import rows.
                    rStr = {"", BatchNo, InvoiceDate, v_itemno, v_hscode, v_itemdesc, v_thadesc, v_ratestatino, v_statitor, v_brandname, v_orgcountry,
                            v_countorig, v_quantity, v_quanunitcode, v_weight, v_unitcode, v_actionexport, v_grossweight, v_declarvalbath, v_declarvalfore,
                            v_foreigncurr, v_unitpricecurr}
                    wItem = New ListViewItem(rStr)
                    lsDeclDetail.Items.Add(wItem)
                Next
            End If
        End If
        ' Deletes the source file after the lists are filled. This also runs when sCase matched
        ' neither layout, but not after Exit Sub or an exception.
        Kill(strFiles)
    End Sub
End Class
