' Reads every file in a folder as a customs declaration XML, fills two list views from it, then
' deletes the folder. For each file, checkFileT is called first. The sCase value read after that
' call decides whether the file is parsed as an import (IM) or an export (EX) declaration. Each
' parsed file appends one header row to lsDeclControl, built from DocumentControl, and one row per
' GoodsShipment/Detail to lsDeclDetail. Every row carries the declar_No passed in, not a number
' from the file. A document type outside the accepted set shows a warning and returns at once,
' which leaves later files unread and the folder in place.
Imports System.Xml
Imports System.IO

Partial Public Class frmImportXML
    Inherits Form

    ''' <summary>
    ''' declar_No is copied into the declaration column of every row this method adds. strPath must
    ''' name an existing folder, because Directory.GetFiles throws otherwise, and the folder is
    ''' deleted with all its contents once the loop ends. wItem, sCase, SqlConn and Conn are not
    ''' declared here and are shared with other code in the program.
    ''' </summary>
    Private Sub ReadXMLTemp(ByVal declar_No As String, ByVal strPath As String)
        Dim FilePath() As String, TempStr() As String, CancelStr() As String
        Dim strFileName As String, CancelStatus As Boolean = True, Xitem As XmlNode, Xlist As XmlNodeList, Xd As XmlDocument
        Dim DocumentType As String, ReferenceNumber As String, TaxIncentivesID As String
        strFileName = "" : Dim intItem As Integer = 0
        Dim cancelList As String = ""
        ' These start empty and are cleared again at the start of each file, so no file keeps the
        ' values read from the previous file.
        DocumentType = "" : TaxIncentivesID = "" : ReferenceNumber = ""
        ' Only files directly inside strPath are returned, not files in subfolders, and in no
        ' guaranteed order. The *.* pattern takes every file, so a file that is not XML and
        ' reaches an XML branch makes Load throw.
        FilePath = Directory.GetFiles(strPath, "*.*")
        For Each strFileName In FilePath
            DocumentType = "" : TaxIncentivesID = "" : ReferenceNumber = ""

            ' This call must come before sCase is tested, because the branch taken for this file
            ' depends on the sCase value seen after the call.
            checkFileT(strFileName, strPath)

            ' Files whose sCase is neither IM nor EX are passed over without being opened, yet
            ' they are still deleted with the folder at the end.
            If sCase = "IM" Then 'ใบขนขาเข้า

                Xd = New XmlDocument()
                ' A fresh document is built for each file. Setting XmlResolver to Nothing stops
                ' Load from fetching external DTDs or entities that the file refers to.
                Xd.XmlResolver = Nothing
                Xd.Load(strFileName)
                ' This absolute XPath has no namespace manager, so it only matches a root element
                ' without a default namespace. If it matches nothing, DocumentType stays "" and
                ' the type check falls to the warning.
                Xlist = Xd.SelectNodes("/CustomsImportDeclaration/DocumentControl")
                If Xlist.Count > 0 Then
                    For Each Xitem In Xlist
                        ' If several DocumentControl nodes match, the last one's values are kept.
                        ' Both children must exist: Item returns Nothing for a missing child, and
                        ' InnerText on Nothing throws out of the whole method.
                        DocumentType = Xitem.Item("DocumentType").InnerText : ReferenceNumber = Xitem.Item("ReferenceNumber").InnerText
                    Next
                End If

                ' UCase lets letter types match in either case, so "a" is handled like "A". Types
                ' 0 and A read the incentive ID from each Detail, while types C and P read it from
                ' DocumentControl.
                If UCase(DocumentType) = "0" Then
                    Xlist = Xd.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
                    If Xlist.Count > 0 Then
                        For Each Xitem In Xlist
                            Try
                                ' The Catch absorbs the error when a Detail has no
                                ' ImportTaxIncentivesID. TaxIncentivesID then keeps the value from
                                ' an earlier Detail in the same file.
                                TaxIncentivesID = Xitem.Item("ImportTaxIncentivesID").InnerText
                            Catch

                            End Try

                        Next
                    End If
                ElseIf UCase(DocumentType) = "A" Then
                    ' This is the same per-Detail read as for type 0: the last Detail that has the
                    ' element sets TaxIncentivesID.
                    Xlist = Xd.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
                    If Xlist.Count > 0 Then
                        For Each Xitem In Xlist
                            Try
                                TaxIncentivesID = Xitem.Item("ImportTaxIncentivesID").InnerText
                            Catch

                            End Try
                        Next
                    End If
                ElseIf UCase(DocumentType) = "C" Then
                    ' Types C and P take ExportTaxIncentivesID from DocumentControl instead of
                    ' from the Details.
                    Xlist = Xd.SelectNodes("/CustomsImportDeclaration/DocumentControl")
                    If Xlist.Count > 0 Then
                        For Each Xitem In Xlist
                            ' Unlike the Detail reads above, this read has no Try, so a type C or
                            ' P file whose DocumentControl lacks ExportTaxIncentivesID throws out
                            ' of the method.
                            TaxIncentivesID = Xitem.Item("ExportTaxIncentivesID").InnerText
                        Next
                    End If
                    If TaxIncentivesID <> "" Then
                        SqlConn = Conn.OpenConnection("")
                        Conn.CloseConnection(SqlConn)
                    End If
                ElseIf UCase(DocumentType) = "P" Then
                    Xlist = Xd.SelectNodes("/CustomsImportDeclaration/DocumentControl")
                    If Xlist.Count > 0 Then
                        For Each Xitem In Xlist
                            TaxIncentivesID = Xitem.Item("ExportTaxIncentivesID").InnerText
                        Next
                    End If
                Else
                    ' Any other type lands here, including an empty type when DocumentControl was
                    ' not found. The whole method ends at this point: files after this one are not
                    ' read and the folder is not deleted, while rows already added for earlier
                    ' files stay in the lists.
                    MessageBox.Show("Import XML File ใบขนขาเข้า ไม่ใช้ Type C หรือ Type 0 กรุณาตรวจสอบ", "Warning!!!")
                    Exit Sub
                End If

                ' These fields start blank, so a file without Importer or BorderTransportMeans
                ' gives blank header columns.
                Dim imp_tax_id_no As String = "", imp_branch As String = "", imp_name As String = "", input_date As String = ""
                Dim tmp_status As String = "U", declNo As String = declar_No
                Dim ImDocumentControl, BorderTransportMeans As XmlNodeList
                Dim ImporterNode, BorderNode As Object

                ImDocumentControl = Xd.SelectNodes("/CustomsImportDeclaration/DocumentControl/Importer")
                If ImDocumentControl.Count > 0 Then
                    ' ImporterNode is declared As Object, so Item and InnerText are bound at run
                    ' time. TaxNumber, Branch and ThaiName must all be present in each Importer,
                    ' and when there are several Importers the last one's values are kept.
                    For Each ImporterNode In ImDocumentControl
                        imp_tax_id_no = ImporterNode.Item("TaxNumber").InnerText
                        imp_branch = ImporterNode.Item("Branch").InnerText
                        imp_name = ImporterNode.Item("ThaiName").InnerText
                    Next
                End If
                BorderTransportMeans = Xd.SelectNodes("/CustomsImportDeclaration/DocumentControl/BorderTransportMeans")
                If BorderTransportMeans.Count > 0 Then
                    For Each BorderNode In BorderTransportMeans
                        ' ArrivalDate is kept exactly as written, whereas the export branch strips
                        ' hyphens from its date.
                        input_date = BorderNode.Item("ArrivalDate").InnerText
                    Next
                End If


                ' The header row holds a blank first column, then the declaration number, importer
                ' tax number, branch, Thai name, arrival date, reference number and document type.
                TempStr = {"", declNo, imp_tax_id_no, imp_branch, imp_name, input_date, ReferenceNumber, DocumentType}
                ' wItem is overwritten for each row, so after the method returns it refers to the
                ' last row added.
                wItem = New ListViewItem(TempStr)
                lsDeclControl.Items.Add(wItem)


                ' These are declared once per file and cleared for each Detail, so a Detail that
                ' lacks an element shows a blank.
                Dim packing_num As String = "", kind_num As String = "", prod_name As String = "", prod_desc_eng As String = ""
                Dim net_weight As String = "", net_weight_unit As String = "", qty As String = "", qty_unit As String = ""
                Dim baht_value As String = "", case_filing As String = "", itm_detl_num As String = "", tariff_item_no As String = ""
                Dim duty As String = "", vat As String = "", sale_taxe As String = "", other_taxe As String = "", activity_no As String = ""
                Dim ShipmentDetail, GoodsDescription, TariffInfoNo, ReferenceDeclaration, Valuation, Dutys, DutysRate, DutyAmount, ProductInfo As XmlNodeList

                Dim Detail As XmlNode

                ShipmentDetail = Xd.SelectNodes("/CustomsImportDeclaration/GoodsShipment/Detail")
                If ShipmentDetail.Count > 0 Then

                    For Each Detail In ShipmentDetail
                        prod_name = "" : prod_desc_eng = "" : net_weight = "" : net_weight_unit = "" : qty = "" : qty_unit = ""
                        baht_value = "" : case_filing = "" : itm_detl_num = "" : tariff_item_no = ""
                        duty = "" : vat = "" : sale_taxe = "" : other_taxe = "" : activity_no = ""
                        ' ItemNumber and ProductCode are read without a Nothing check, so every
                        ' Detail must have both. The fields read below are all optional.
                        packing_num = Detail.Item("ItemNumber").InnerText : kind_num = Detail.Item("ProductCode").InnerText

                        ' The .// paths search only the descendants of this Detail, not the whole
                        ' document. When there are several Invoice elements, the last Number wins,
                        ' and that value fills tariff_item_no.
                        GoodsDescription = Detail.SelectNodes(".//Invoice")
                        For Each GoodsInvoice In GoodsDescription
                            If Not GoodsInvoice.Item("Number") Is Nothing Then
                                tariff_item_no = GoodsInvoice.Item("Number").InnerText
                            End If
                        Next

                        ' The TariffInfo Code is kept in case_filing, and with several TariffInfo
                        ' elements the last Code wins.
                        TariffInfoNo = Detail.SelectNodes(".//TariffInfo") 'Tariff Item No
                        For Each tarrif In TariffInfoNo
                            If Not tarrif.Item("Code") Is Nothing Then
                                case_filing = tarrif.Item("Code").InnerText
                            End If
                        Next

                        ' The GoodsDescription list is reused here for a different query. Thai and
                        ' English are read independently, so either one can stay blank.
                        GoodsDescription = Detail.SelectNodes(".//GoodsDescription")
                        For Each goodsDescr In GoodsDescription
                            If Not goodsDescr.Item("Thai") Is Nothing Then
                                prod_name = goodsDescr.Item("Thai").InnerText
                            End If
                            If Not goodsDescr.Item("English") Is Nothing Then
                                prod_desc_eng = goodsDescr.Item("English").InnerText
                            End If
                        Next

                        ' Weight and its unit come from ProductInfo/NetWeight. Quantity and its
                        ' unit come from the sibling Quantity element, where the value sits at
                        ' ProductInfo/Quantity/Quantity.
                        ProductInfo = Detail.SelectNodes(".//ProductInfo/NetWeight")
                        For Each Product In ProductInfo
                            If Not Product.Item("Weight") Is Nothing Then
                                net_weight = Product.Item("Weight").InnerText
                            End If
                            If Not Product.Item("UnitCode") Is Nothing Then
                                net_weight_unit = Product.Item("UnitCode").InnerText
                            End If
                        Next

                        ProductInfo = Detail.SelectNodes(".//ProductInfo/Quantity")
                        For Each Product In ProductInfo
                            If Not Product.Item("Quantity") Is Nothing Then
                                qty = Product.Item("Quantity").InnerText
                            End If
                            If Not Product.Item("UnitCode") Is Nothing Then
                                qty_unit = Product.Item("UnitCode").InnerText
                            End If
                        Next

                        ' Import rows take the baht value from CIFValue, while the export branch
                        ' reads FOBValue at this point.
                        Valuation = Detail.SelectNodes(".//CIFValue")
                        For Each value In Valuation
                            If Not value.Item("Baht") Is Nothing Then
                                baht_value = value.Item("Baht").InnerText
                            End If
                        Next


                        ReferenceDeclaration = Detail.SelectNodes(".//ReferenceDeclaration")
                        For Each reference_declaration In ReferenceDeclaration
                            ' Only Number is checked, so LineNumber must be present whenever
                            ' Number is. With several ReferenceDeclaration elements, the last pair
                            ' is kept.
                            If Not reference_declaration.Item("Number") Is Nothing Then
                                itm_detl_num = reference_declaration.Item("Number").InnerText
                                activity_no = reference_declaration.Item("LineNumber").InnerText
                            End If
                        Next

                        ' Each Duty must have a Type child. Only types 0100 and 0500 are used and
                        ' the others are ignored. Example: Type 0100 with Rate/Value 5 and
                        ' Amount/Amount 120 gives duty 5 and sale_taxe 120, while vat and
                        ' other_taxe stay blank.
                        Dutys = Detail.SelectNodes(".//Duty")
                        For Each dutyItem In Dutys
                            Dim dutylist As String
                            dutylist = dutyItem.Item("Type").InnerText
                            If dutylist = "0100" Then
                                DutysRate = dutyItem.SelectNodes(".//Rate")
                                For Each Dutysval In DutysRate
                                    ' A Rate without a Value is skipped by the empty Catch, so
                                    ' duty keeps any earlier value.
                                    Try
                                        duty = Dutysval.Item("Value").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next

                                DutyAmount = dutyItem.SelectNodes(".//Amount")
                                For Each DutyVat In DutyAmount
                                    Try
                                        sale_taxe = DutyVat.Item("Amount").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            ElseIf dutylist = "0500" Then
                                ' Type 0500 fills vat from Rate/Value and other_taxe from
                                ' Amount/Amount, in the same way that 0100 fills duty and
                                ' sale_taxe.
                                DutysRate = dutyItem.SelectNodes(".//Rate")
                                For Each Dutysval In DutysRate
                                    Try
                                        vat = Dutysval.Item("Value").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next

                                DutyAmount = dutyItem.SelectNodes(".//Amount")
                                For Each DutyVat In DutyAmount
                                    Try
                                        other_taxe = DutyVat.Item("Amount").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If
                        Next

                        ' The detail row holds a blank, the declaration number, ItemNumber,
                        ' ProductCode, the English and Thai descriptions, quantity and unit, net
                        ' weight and unit, the baht value, sale_taxe, other_taxe, reference Number
                        ' and LineNumber, invoice Number, TariffInfo Code, duty and vat.
                        TempStr = {"", declNo, packing_num, kind_num, prod_desc_eng, prod_name, _
                                   qty, qty_unit, net_weight, net_weight_unit, baht_value, sale_taxe, _
                                    other_taxe, itm_detl_num, activity_no, tariff_item_no, case_filing, _
                                    duty, vat}

                        wItem = New ListViewItem(TempStr)
                        lsDeclDetail.Items.Add(wItem)

                    Next
                End If

            ElseIf sCase = "EX" Then 'ใบขนขาออก

                ' This is the same load as the import branch, but the paths are rooted at
                ' CustomsExportDeclaration. An import file read here finds no DocumentControl, so
                ' it is rejected by the type check below.
                Xd = New XmlDocument()
                Xd.XmlResolver = Nothing
                Xd.Load(strFileName)
                Xlist = Xd.SelectNodes("/CustomsExportDeclaration/DocumentControl")
                If Xlist.Count > 0 Then
                    For Each Xitem In Xlist
                        DocumentType = Xitem.Item("DocumentType").InnerText : ReferenceNumber = Xitem.Item("ReferenceNumber").InnerText
                        ' ExportTaxIncentivesID is required here along with DocumentType and
                        ' ReferenceNumber, and all three are read without a Nothing check.
                        TaxIncentivesID = Xitem.Item("ExportTaxIncentivesID").InnerText
                    Next
                End If
                ' Types D, 1, B, A and P pass, with letters in either case. The two empty branches
                ' do no extra work; they only keep those types away from the warning.
                If UCase(DocumentType) = "D" Or UCase(DocumentType) = "1" Then

                ElseIf UCase(DocumentType) = "B" Or UCase(DocumentType) = "A" Or UCase(DocumentType) = "P" Then

                Else
                    ' As in the import branch, this returns from the whole method, so later files
                    ' stay unread and the folder is not deleted.
                    MessageBox.Show("Import XML File ใบขนขาออก ไม่ใช้ Type D หรือ Type 1 กรุณาตรวจสอบ", "Warning!!!")
                    Exit Sub
                End If
                If TaxIncentivesID <> "" Then
                    SqlConn = Conn.OpenConnection("")
                    Conn.CloseConnection(SqlConn)
                End If

                Dim exp_tax_id_no As String = "", exp_branch As String = "", exp_name As String = "", input_date As String = ""
                Dim tmp_status As String = "U", declNo As String = declar_No
                Dim Ex_DocumentControl, Ex_BorderTransportMeans As XmlNodeList
                Dim ExporterNode, BorderNode As Object

                Ex_DocumentControl = Xd.SelectNodes("/CustomsExportDeclaration/DocumentControl/Exporter")
                If Ex_DocumentControl.Count > 0 Then
                    ' ExporterNode is late-bound like ImporterNode, and TaxNumber, Branch and
                    ' ThaiName must all exist in each Exporter.
                    For Each ExporterNode In Ex_DocumentControl
                        exp_tax_id_no = ExporterNode.Item("TaxNumber").InnerText
                        exp_branch = ExporterNode.Item("Branch").InnerText
                        exp_name = ExporterNode.Item("ThaiName").InnerText
                    Next
                End If
                Ex_BorderTransportMeans = Xd.SelectNodes("/CustomsExportDeclaration/DocumentControl/BorderTransportMeans")
                If Ex_BorderTransportMeans.Count > 0 Then
                    For Each BorderNode In Ex_BorderTransportMeans
                        input_date = BorderNode.Item("DepartureDate").InnerText
                        ' Hyphens are removed, so a date written as YYYY-MM-DD becomes YYYYMMDD.
                        input_date = input_date.Replace("-", "")
                    Next
                End If


                ' The header layout matches the import header, with exporter details and the
                ' departure date in place of importer details and the arrival date.
                TempStr = {"", declNo, exp_tax_id_no, exp_branch, exp_name, input_date, ReferenceNumber, DocumentType}
                wItem = New ListViewItem(TempStr)
                lsDeclControl.Items.Add(wItem)

                Dim packing_num As String = "", kind_num As String = "", prod_name As String = "", prod_desc_eng As String = ""
                Dim net_weight As String = "", net_weight_unit As String = "", qty As String = "", qty_unit As String = ""
                Dim baht_value As String = "", itm_detl_num As String = "", tariff_item_no As String = ""
                Dim duty As String = "", vat As String = "", sale_taxe As String = "", other_taxe As String = "", activity_no As String = ""
                ' tariff_id_no takes the TariffInfo Code in export rows, where import rows use
                ' case_filing.
                Dim tariff_id_no As String = ""
                Dim ShipmentDetail, GoodsDescription, TariffInfoNo, ReferenceDeclaration, Valuation, Dutys, DutysRate, DutyAmount, ProductInfo As XmlNodeList

                Dim Detail As XmlNode

                ShipmentDetail = Xd.SelectNodes("/CustomsExportDeclaration/GoodsShipment/Detail")
                If ShipmentDetail.Count > 0 Then
                    For Each Detail In ShipmentDetail
                        ' These are cleared for each Detail as in the import branch, and
                        ' tariff_id_no is cleared as well.
                        prod_name = "" : prod_desc_eng = "" : net_weight = "" : net_weight_unit = "" : qty = "" : qty_unit = ""
                        baht_value = "" : itm_detl_num = "" : tariff_item_no = "" : tariff_id_no = ""
                        duty = "" : vat = "" : sale_taxe = "" : other_taxe = "" : activity_no = ""
                        packing_num = Detail.Item("ItemNumber").InnerText : kind_num = Detail.Item("ProductCode").InnerText

                        GoodsDescription = Detail.SelectNodes(".//Invoice")
                        For Each GoodsInvoice In GoodsDescription
                            If Not GoodsInvoice.Item("Number") Is Nothing Then
                                tariff_item_no = GoodsInvoice.Item("Number").InnerText
                            End If
                        Next

                        TariffInfoNo = Detail.SelectNodes(".//TariffInfo") 'Tariff Item No
                        For Each tarrif In TariffInfoNo
                            If Not tarrif.Item("Code") Is Nothing Then
                                tariff_id_no = tarrif.Item("Code").InnerText
                            End If
                        Next

                        GoodsDescription = Detail.SelectNodes(".//GoodsDescription")
                        For Each goodsDescr In GoodsDescription
                            If Not goodsDescr.Item("Thai") Is Nothing Then
                                prod_name = goodsDescr.Item("Thai").InnerText
                            End If
                            If Not goodsDescr.Item("English") Is Nothing Then
                                prod_desc_eng = goodsDescr.Item("English").InnerText
                            End If
                        Next

                        ProductInfo = Detail.SelectNodes(".//ProductInfo/NetWeight")
                        For Each Product In ProductInfo
                            If Not Product.Item("Weight") Is Nothing Then
                                net_weight = Product.Item("Weight").InnerText
                            End If
                            If Not Product.Item("UnitCode") Is Nothing Then
                                net_weight_unit = Product.Item("UnitCode").InnerText
                            End If
                        Next

                        ProductInfo = Detail.SelectNodes(".//ProductInfo/Quantity")
                        For Each Product In ProductInfo
                            If Not Product.Item("Quantity") Is Nothing Then
                                qty = Product.Item("Quantity").InnerText
                            End If
                            If Not Product.Item("UnitCode") Is Nothing Then
                                qty_unit = Product.Item("UnitCode").InnerText
                            End If
                        Next

                        ' Export rows take the baht value from FOBValue instead of CIFValue.
                        Valuation = Detail.SelectNodes(".//FOBValue") 'ใบขนขาออก
                        For Each value In Valuation
                            If Not value.Item("Baht") Is Nothing Then
                                baht_value = value.Item("Baht").InnerText
                            End If
                        Next

                        ReferenceDeclaration = Detail.SelectNodes(".//ReferenceDeclaration")
                        For Each reference_declaration In ReferenceDeclaration
                            If Not reference_declaration.Item("Number") Is Nothing Then
                                itm_detl_num = reference_declaration.Item("Number").InnerText
                                activity_no = reference_declaration.Item("LineNumber").InnerText
                            End If
                        Next

                        Dutys = Detail.SelectNodes(".//Duty")
                        For Each dutyItem In Dutys
                            Dim dutylist As String
                            dutylist = dutyItem.Item("Type").InnerText
                            ' The duty handling is the same as for imports: 0100 fills duty and
                            ' sale_taxe, 0500 fills vat and other_taxe, and other types are
                            ' ignored.
                            If dutylist = "0100" Then
                                DutysRate = dutyItem.SelectNodes(".//Rate")
                                For Each Dutysval In DutysRate
                                    Try
                                        duty = Dutysval.Item("Value").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next

                                DutyAmount = dutyItem.SelectNodes(".//Amount")
                                For Each DutyVat In DutyAmount
                                    Try
                                        sale_taxe = DutyVat.Item("Amount").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            ElseIf dutylist = "0500" Then
                                DutysRate = dutyItem.SelectNodes(".//Rate")
                                For Each Dutysval In DutysRate
                                    Try
                                        vat = Dutysval.Item("Value").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next

                                DutyAmount = dutyItem.SelectNodes(".//Amount")
                                For Each DutyVat In DutyAmount
                                    Try
                                        other_taxe = DutyVat.Item("Amount").InnerText
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If
                        Next

                        ' Export rows show 0 rather than a blank for any tax field that no
                        ' matching Duty filled, unlike import rows. Example: a Detail with only a
                        ' 0500 Duty gets duty 0 and sale_taxe 0.
                        If duty = "" Then
                            duty = "0"
                        End If

                        If vat = "" Then
                            vat = "0"
                        End If

                        If sale_taxe = "" Then
                            sale_taxe = "0"
                        End If

                        If other_taxe = "" Then
                            other_taxe = "0"
                        End If

                        ' The row is built with the same number of columns as the import detail
                        ' row, with tariff_id_no in the TariffInfo Code slot.
                        TempStr = {"", declNo, packing_num, kind_num, prod_desc_eng, prod_name, _
                                   net_weight, net_weight_unit, qty, qty_unit, baht_value, sale_taxe, _
                                    other_taxe, itm_detl_num, activity_no, tariff_item_no, tariff_id_no, _
                                    duty, vat}

                        wItem = New ListViewItem(TempStr)
                        lsDeclDetail.Items.Add(wItem)

                    Next
                End If

            End If
        Next
        ' This runs once, after every file, and only when no file hit a warning. It deletes
        ' strPath and everything in it permanently, skipping the Recycle Bin, and shows a dialog
        ' only on error. Files that matched neither branch are removed too.
        My.Computer.FileSystem.DeleteDirectory(strPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
    End Sub
End Class
