' Builds XML text by hand with StringBuilder from database rows. GenXML writes bill-of-lading
' elements with their containers. GenXMLControl writes document-control elements for a reference
' number. GenXMLDetail writes goods-shipment elements with their source, production and authority
' children. The three generators share the Conn helper and the ds, dt and dr fields; each opens
' SqlConn before querying and closes it through Conn.CloseConnection. None of these fragments has
' an XML declaration or root element: HeaderXML opens the root that FooterXML closes, so a
' complete document needs the header first and the footer last.
Imports System

Public Class Cls_XMLTemplate

    ''' <summary>
    ''' One connection helper, built from StrConn when the instance is created. Every generator uses
    ''' it to open, select and close.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' ds, dt and dr are class-level and each generator overwrites them, so two generators must not
    ''' run on the same instance at the same time. GenXML declares a local ds inside its row loop,
    ''' which hides this field for the container query.
    ''' </summary>
    Private ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow


    ''' <summary>
    ''' Left-pads str_running with zeros to lens characters: it builds lens_zero spaces and turns
    ''' them into zeros. Example: FullZero("12", 6) gives lens_zero = 4 and returns "000012". An
    ''' input exactly lens long gets nothing added. A longer input makes lens_zero negative and
    ''' Space raises an ArgumentException, so callers must keep the value within lens.
    ''' </summary>
    Function FullZero(ByVal str_running As String, ByVal lens As Integer) As String
        Dim lens_str, lens_zero As Integer
        Dim str_result As String
        str_result = ""
        lens_str = Len(str_running)
        lens_zero = lens - lens_str
        str_result = Space(lens_zero).Replace(" ", "0") + str_running

        FullZero = str_result
    End Function

    ''' <summary>
    ''' Writes one BillOfLading element per row of the Detail table. Each has vessel routing, three
    ''' consignment parties, a cargo security filing and one Container element per matching
    ''' AFRContainer row.
    ''' </summary>
    Function GenXML(ByVal RefNo As String) As String
        Dim vXML As New System.Text.StringBuilder
        Dim vSQL As String = ""

        ' The connection is opened before Try, so if opening fails the Finally close is not
        ' reached.
        SqlConn = Conn.OpenConnection(StrConn)
        Try
        ' SelectDataset fills a table named Detail, and the next line looks it up by that name.
        ds = Conn.SelectDataset(vSQL, "Detail", SqlConn)
        dt = ds.Tables("Detail")

        For Each dr In dt.Rows
            vXML.AppendLine("<BillOfLading>")
            vXML.AppendLine(String.Format("<DocumentType>{0}</DocumentType>", "House"))
            ' Mid is 1-based. HouseBillNumber keeps at most the first 16 characters of BLNo, while
            ' CarrierBillNumber skips four characters of OBL_NO and keeps characters 5 to 20. Mid
            ' returns an empty string when the start is past the end, so an OBL_NO of four
            ' characters or fewer gives an empty element.
            vXML.AppendLine(String.Format("<HouseBillNumber>{0}</HouseBillNumber>", Mid(dr("BLNo").ToString, 1, 16)))
            vXML.AppendLine(String.Format("<CarrierBillNumber>{0}</CarrierBillNumber>", Mid(dr("OBL_NO").ToString, 5, 16)))
            ' BookingNumber is left out when REF_NO is blank or only whitespace.
            If Trim(dr("REF_NO").ToString) <> "" Then
                vXML.AppendLine(String.Format("<BookingNumber>{0}</BookingNumber>", dr("REF_NO").ToString))
            End If
            vXML.AppendLine(String.Format("<PurposeCode>{0}</PurposeCode>", dr("PURPOSECODE").ToString))
            Dim shipment_type As String = ""
            ' CON and LCL both map to LCL. Every other value, including an empty one, becomes FCL.
            If dr("SHIPMENT_TYPE").ToString = "CON" Or dr("SHIPMENT_TYPE").ToString = "LCL" Then
                shipment_type = "LCL"
            Else
                shipment_type = "FCL"
            End If
            vXML.AppendLine(String.Format("<ShipmentType>{0}</ShipmentType>", shipment_type))
            vXML.AppendLine("<VesselRouting>")
            vXML.AppendLine(String.Format("<VesselName>{0}</VesselName>", dr("VESSEL").ToString))
            vXML.AppendLine(String.Format("<VoyageNumber>{0}</VoyageNumber>", dr("VOYAGE").ToString))
            ' Four Ports blocks are written in a fixed order: origin, loading, discharge, then
            ' delivery. Only loading and discharge carry a ScheduledDate.
            vXML.AppendLine("<Ports>")
            vXML.AppendLine(String.Format("<PortType>{0}</PortType>", "PortOfOrigin"))
            vXML.AppendLine(String.Format("<PortCode>{0}</PortCode>", dr("ORIGIN").ToString))
            vXML.AppendLine(String.Format("<PortCodeQualifier>{0}</PortCodeQualifier>", "UN"))
            vXML.AppendLine("</Ports>")
            vXML.AppendLine("<Ports>")
            vXML.AppendLine(String.Format("<PortType>{0}</PortType>", "PortOfLoading"))
            vXML.AppendLine(String.Format("<PortCode>{0}</PortCode>", dr("POL").ToString))
            vXML.AppendLine(String.Format("<PortCodeQualifier>{0}</PortCodeQualifier>", "UN"))
            ' CDate parses the ETD and ETA text with the current culture and throws on an empty or
            ' unparsable value, which aborts the method. The yyyyMMdd format writes eight digits
            ' (year, month, day) with no separators.
            vXML.AppendLine(String.Format("<ScheduledDate>{0}</ScheduledDate>", CDate(dr("ETD").ToString).ToString("yyyyMMdd")))
            vXML.AppendLine("</Ports>")
            vXML.AppendLine("<Ports>")
            vXML.AppendLine(String.Format("<PortType>{0}</PortType>", "PortOfDischarge"))
            vXML.AppendLine(String.Format("<PortCode>{0}</PortCode>", dr("POD").ToString))
            vXML.AppendLine(String.Format("<PortCodeQualifier>{0}</PortCodeQualifier>", "UN"))
            vXML.AppendLine(String.Format("<ScheduledDate>{0}</ScheduledDate>", CDate(dr("ETA").ToString).ToString("yyyyMMdd")))
            vXML.AppendLine("</Ports>")
            vXML.AppendLine("<Ports>")
            vXML.AppendLine(String.Format("<PortType>{0}</PortType>", "PlaceOfDelivery"))
            vXML.AppendLine(String.Format("<PortCode>{0}</PortCode>", dr("FINAL_DEST").ToString))
            vXML.AppendLine(String.Format("<PortCodeQualifier>{0}</PortCodeQualifier>", "UN"))
            vXML.AppendLine("</Ports>")
            vXML.AppendLine("</VesselRouting>")
            vXML.AppendLine("<ConsignmentParty>")
            vXML.AppendLine(String.Format("<ConsignmentPartyType>{0}</ConsignmentPartyType>", "Shipper"))
            Dim shipper_name, shipper_adr As String
            shipper_name = dr("SHIPPER_NAME").ToString
            ' Values are cut first and then escaped by EscapeAmpApos, so no entity is split. Only
            ' the ampersand and the apostrophe are escaped in this method.
            shipper_adr = dr("SHIPPER_ADDRESS1").ToString
            ' Name is cut to 40 characters and StreetAddress1 to 50 before escaping, so the
            ' escaped text can exceed those limits; one ampersand adds four characters.
            vXML.AppendLine(String.Format("<Name>{0}</Name>", EscapeAmpApos(Mid(shipper_name, 1, 40))))
            vXML.AppendLine(String.Format("<StreetAddress1>{0}</StreetAddress1>", EscapeAmpApos(Mid(shipper_adr, 1, 50))))
            ' StreetAddress2 carries characters 51 to 100 of the address and is written only if
            ' that slice is not blank. Anything past 100 characters is dropped. The consignee and
            ' notify blocks below use the same split.
            If Trim(Mid(shipper_adr, 51, 50)) <> "" Then
                vXML.AppendLine(String.Format("<StreetAddress2>{0}</StreetAddress2>", EscapeAmpApos(Mid(shipper_adr, 51, 50))))
            End If
            ' The shipper's city, postal code, country and phone are fixed literals, not columns.
            ' The consignee and notify blocks likewise write their own fixed values.
            vXML.AppendLine(String.Format("<City>{0}</City>", "BKK"))
            vXML.AppendLine(String.Format("<PostalZipCode>{0}</PostalZipCode>", "11111"))
            vXML.AppendLine(String.Format("<Country>{0}</Country>", "TH"))
            vXML.AppendLine(String.Format("<Phone>{0}</Phone>", "66-99-999-9999"))
            vXML.AppendLine("</ConsignmentParty>")
            vXML.AppendLine("<ConsignmentParty>")
            vXML.AppendLine(String.Format("<ConsignmentPartyType>{0}</ConsignmentPartyType>", "Consignee"))
            Dim cnee_name, cnee_adr As String
            cnee_name = dr("CNEE_NAME").ToString
            cnee_adr = dr("CNEE_ADDRESS1").ToString
            vXML.AppendLine(String.Format("<Name>{0}</Name>", EscapeAmpApos(Mid(cnee_name, 1, 40))))
            vXML.AppendLine(String.Format("<StreetAddress1>{0}</StreetAddress1>", EscapeAmpApos(Mid(cnee_adr, 1, 50))))
            If Trim(Mid(cnee_adr, 51, 50)) <> "" Then
                vXML.AppendLine(String.Format("<StreetAddress2>{0}</StreetAddress2>", EscapeAmpApos(Mid(cnee_adr, 51, 50))))
            End If
            vXML.AppendLine(String.Format("<City>{0}</City>", "OSA"))
            vXML.AppendLine(String.Format("<PostalZipCode>{0}</PostalZipCode>", "99999"))
            vXML.AppendLine(String.Format("<Country>{0}</Country>", "JP"))
            vXML.AppendLine(String.Format("<Phone>{0}</Phone>", "81-99-999-9999"))
            vXML.AppendLine("</ConsignmentParty>")
            vXML.AppendLine("<ConsignmentParty>")
            vXML.AppendLine(String.Format("<ConsignmentPartyType>{0}</ConsignmentPartyType>", "Notify"))
            Dim noti_name, noti_adr As String
            noti_name = dr("NOTI_NAME").ToString
            noti_adr = dr("NOTI_ADDRESS1").ToString
            Dim i1 As Integer = 0
            Dim i2 As Integer = 0
            Dim i3 As Integer = 0
            ' InStr with vbTextCompare matches case-insensitively anywhere in the name, and each
            ' word is searched on its own. So "Consignee same as" also matches, and "AS" is found
            ' inside words such as "EASTERN".
            i1 = InStr(noti_name, "SAME", vbTextCompare)
            i2 = InStr(noti_name, "AS", vbTextCompare)
            i3 = InStr(noti_name, "CONSIGNEE", vbTextCompare)
            ' When all three words are present, the consignee's name and address replace the
            ' notify values before they are cut and escaped.
            If i1 > 0 And i2 > 0 And i3 > 0 Then
                noti_name = dr("CNEE_NAME").ToString
                noti_adr = dr("CNEE_ADDRESS1").ToString
            End If
            ' A blank notify name also falls back to the consignee. This check runs after the
            ' same-as check, so either path ends with consignee data.
            If Trim(noti_name) = "" Then
                noti_name = dr("CNEE_NAME").ToString
                noti_adr = dr("CNEE_ADDRESS1").ToString
            End If
            vXML.AppendLine(String.Format("<Name>{0}</Name>", EscapeAmpApos(Mid(noti_name, 1, 40))))
            vXML.AppendLine(String.Format("<StreetAddress1>{0}</StreetAddress1>", EscapeAmpApos(Mid(noti_adr, 1, 50))))
            If Trim(Mid(noti_adr, 51, 50)) <> "" Then
                vXML.AppendLine(String.Format("<StreetAddress2>{0}</StreetAddress2>", EscapeAmpApos(Mid(noti_adr, 51, 50))))
            End If
            vXML.AppendLine(String.Format("<City>{0}</City>", "OSA"))
            vXML.AppendLine(String.Format("<PostalZipCode>{0}</PostalZipCode>", "99999"))
            vXML.AppendLine(String.Format("<Country>{0}</Country>", "JP"))
            vXML.AppendLine(String.Format("<Phone>{0}</Phone>", "81-99-999-9999"))
            vXML.AppendLine("</ConsignmentParty>")
            vXML.AppendLine("<CargoSecurityFiling>")
            vXML.AppendLine(String.Format("<FilingType>{0}</FilingType>", "AFR"))
            ' SSLineCode keeps the first four characters of REF_CODE.
            vXML.AppendLine(String.Format("<SSLineCode>{0}</SSLineCode>", Mid(dr("REF_CODE").ToString, 1, 4)))
            vXML.AppendLine(String.Format("<TypeOfEntry>{0}</TypeOfEntry>", "PortToPort"))
            ' Only the exact stored value FCL gives Yes. Values that ShipmentType above reports as
            ' FCL by default, such as an empty type, give No here.
            If dr("SHIPMENT_TYPE").ToString = "FCL" Then
                vXML.AppendLine(String.Format("<ConsolidationClosed>{0}</ConsolidationClosed>", "Yes"))
            Else
                vXML.AppendLine(String.Format("<ConsolidationClosed>{0}</ConsolidationClosed>", "No"))
            End If
            vXML.AppendLine("</CargoSecurityFiling>")

            Dim str_sql As String
            ' Single quotes in BLK_BKG_NO and BLNo are doubled before going into the SQL literal,
            ' so O'B becomes O''B.
            str_sql = "Select * From AFRContainer where BLK_BKG_NO = '" & Replace(dr("BLK_BKG_NO").ToString, "'", "''") & "' and BLNo = '" & Replace(dr("BLNo").ToString, "'", "''") & "'"

            Dim ds As New DataSet
            Dim dt2 As New DataTable
            Dim dr2 As Object
            ' Ordering by CONTAINER_NO fixes the order of the Container elements in the output.
            str_sql = str_sql & " Order By CONTAINER_NO"
            ds = Conn.SelectDataset(str_sql, "Container", SqlConn)
            dt2 = ds.Tables("Container")

            Conn.CloseConnection(SqlConn)

            ' Containers are written after CargoSecurityFiling and before the closing BillOfLading
            ' tag. A bill with no container rows gets no Container element.
            For Each dr2 In dt2.Rows
                vXML.AppendLine("<Container>")
                vXML.AppendLine(String.Format("<ContainerNumber>{0}</ContainerNumber>", dr2("CONTAINER_NO").ToString))
                vXML.AppendLine(String.Format("<SealNumber>{0}</SealNumber>", dr2("SEAL_NO").ToString))
                vXML.AppendLine(String.Format("<ContainerSize>{0}</ContainerSize>", dr2("CONTAINER_TYPE").ToString))
                vXML.AppendLine(String.Format("<ContainerOwnership>{0}</ContainerOwnership>", "Carrier"))
                Dim desc_cont, mark_num As String
                desc_cont = dr2("COMMODITY").ToString
                ' These are the same two replacements as EscapeAmpApos, applied inline to
                ' COMMODITY and MARKS_NO and without any truncation.
                desc_cont = desc_cont.Replace("&", "&amp;")
                desc_cont = desc_cont.Replace("'", "&apos;")
                vXML.AppendLine(String.Format("<CommodityDescription>{0}</CommodityDescription>", desc_cont))
                mark_num = dr2("MARKS_NO").ToString
                mark_num = mark_num.Replace("&", "&amp;")
                mark_num = mark_num.Replace("'", "&apos;")
                vXML.AppendLine(String.Format("<MarksAndNumbers>{0}</MarksAndNumbers>", mark_num))
                vXML.AppendLine("<ContainerDetails>")
                ' HarmonizedTariffCode is a fixed literal, not read from the row.
                vXML.AppendLine(String.Format("<HarmonizedTariffCode>{0}</HarmonizedTariffCode>", "999999"))
                ' CInt parses QTY and rounds a fraction to the nearest integer, sending halves to
                ' the even neighbour (2.5 becomes 2). An empty or non-numeric QTY throws. The
                ' ######0 format always prints at least one digit, so zero appears as 0.
                Dim inner_qty As Integer = CInt(dr2("QTY").ToString)
                vXML.AppendLine(String.Format("<InnerQuantity>{0}</InnerQuantity>", inner_qty.ToString("######0")))
                vXML.AppendLine(String.Format("<InnerUnitType>{0}</InnerUnitType>", dr2("PKG_CODE").ToString))
                ' The ######.00 format always prints two decimals. A '#' before the point prints
                ' nothing for a zero integer part, so 12.3 becomes 12.30 and 0.5 becomes .50.
                Dim KG As Decimal = CDec(dr2("WEIGHT").ToString)
                vXML.AppendLine(String.Format("<Kilograms>{0}</Kilograms>", KG.ToString("######.00")))
                ' VOLUME is written as its stored text, with no formatting.
                vXML.AppendLine(String.Format("<CubicMeters>{0}</CubicMeters>", dr2("VOLUME").ToString))
                vXML.AppendLine("</ContainerDetails>")
                vXML.AppendLine("</Container>")
            Next
            vXML.AppendLine("</BillOfLading>")
        Next
        Finally
            ' Finally closes the connection even when a conversion above throws. The exception
            ' still propagates, so no partial XML is returned.
            Conn.CloseConnection(SqlConn)
        End Try

        GenXML = vXML.ToString
    End Function


    ''' <summary>
    ''' Writes one DocumentControl element for each tblResGoodsControl row with the given RefNo; an
    ''' unknown RefNo returns an empty string. Optional elements appear only when their trimmed
    ''' column is not blank.
    ''' </summary>
    Function GenXMLControl(ByVal RefNo As String) As String
        Dim vXML As New System.Text.StringBuilder
        Dim vSQL As String

        ' Single quotes in RefNo are doubled so the value stays inside the SQL string literal.
        vSQL = "Select * From tblResGoodsControl Where RefNo = '" & Replace(RefNo, "'", "''") & "'"
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset(vSQL, "Control", SqlConn)
        dt = ds.Tables("Control")

        Dim GovCode As String = ""

        For Each dr In dt.Rows
            ' GovCode is refreshed from each row before that row's elements are written, so the
            ' FDA test below follows the current row.
            GovCode = dr("GOVCode").ToString
            vXML.AppendLine("<DocumentControl>")
            vXML.AppendLine(String.Format("<ReferenceNumber>{0}</ReferenceNumber>", dr("RefNo").ToString))
            If Trim(dr("ReqFastName").ToString) <> "" Then
                vXML.AppendLine(String.Format("<RequestFactName>{0}</RequestFactName>", dr("ReqFastName").ToString))
            End If
            If Trim(dr("CtrlAgentCode").ToString) <> "" Then
                vXML.AppendLine(String.Format("<ControlAgencyOfficeCode>{0}</ControlAgencyOfficeCode>", dr("CtrlAgentCode").ToString))
            End If
            vXML.AppendLine("<CompanyInfo>")
            vXML.AppendLine(String.Format("<CompanyTaxNumber>{0}</CompanyTaxNumber>", dr("CompanyTaxNo").ToString))
            ' CompanyBranch is trimmed, then zero-padded to six characters, so 12 becomes 000012.
            ' A branch longer than six characters makes FullZero throw.
            vXML.AppendLine(String.Format("<CompanyBranch>{0}</CompanyBranch>", FullZero(Trim(dr("CompanyBranch").ToString), 6)))
            ' The company name is escaped for every gov code.
            If Trim(GovCode) = "FDA" Then
                Dim comp_name As String
                comp_name = dr("CompanyName").ToString
                comp_name = ReplaceSPChar(comp_name)
                vXML.AppendLine(String.Format("<CompanyName>{0}</CompanyName>", comp_name))
            Else
                vXML.AppendLine(String.Format("<CompanyName>{0}</CompanyName>", ReplaceSPChar(dr("CompanyName").ToString)))
            End If
            vXML.AppendLine("</CompanyInfo>")
            If Trim(dr("AttorIDCard").ToString) <> "" Then
                vXML.AppendLine(String.Format("<AttorneyIDCard>{0}</AttorneyIDCard>", dr("AttorIDCard").ToString))
            End If
            vXML.AppendLine("<DateInfo>")
            ' LicenseType 1 or 6 writes the ArrivalDate column as a Departure element; every other
            ' type writes it as Arrival. In both branches the date is skipped when blank or when
            ' it equals the placeholder date in the condition, so that value acts as empty.
            If dr("LicenseType").ToString = "1" Or dr("LicenseType").ToString = "6" Then
                ' AndAlso keeps CDate from being applied to a blank string, which would throw.
                If (Trim(dr("ArrivalDate").ToString) <> "" AndAlso Trim(CDate(dr("ArrivalDate").ToString).ToString("yyyy-MM-dd")) <> "1900-01-01") Then
                    vXML.AppendLine(String.Format("<Departure>{0}</Departure>", CDate(dr("ArrivalDate").ToString).ToString("yyyy-MM-dd")))
                End If
            Else
                If (Trim(dr("ArrivalDate").ToString) <> "" AndAlso Trim(CDate(dr("ArrivalDate").ToString).ToString("yyyy-MM-dd")) <> "1900-01-01") Then
                    vXML.AppendLine(String.Format("<Arrival>{0}</Arrival>", CDate(dr("ArrivalDate").ToString).ToString("yyyy-MM-dd")))
                End If
            End If
            vXML.AppendLine("</DateInfo>")
            If Trim(dr("LicenseType").ToString) <> "" Then
                vXML.AppendLine(String.Format("<LicenseType>{0}</LicenseType>", Trim(dr("LicenseType").ToString)))
            End If
            If Trim(dr("VesselName").ToString) <> "" Then
                vXML.AppendLine(String.Format("<VesselName>{0}</VesselName>", dr("VesselName").ToString))
            End If
            ' ConsignmentCountryCode is always written, even when blank, unlike
            ' DestinationCountryCode below.
            vXML.AppendLine(String.Format("<ConsignmentCountryCode>{0}</ConsignmentCountryCode>", dr("ConsignmentCN").ToString))
            If Trim(dr("DestinationCN").ToString) <> "" Then
                vXML.AppendLine(String.Format("<DestinationCountryCode>{0}</DestinationCountryCode>", dr("DestinationCN").ToString))
            End If
            ' PortInfo is written only when at least one of the two ports is non-blank, and inside
            ' it each port appears only if its own value is non-blank. ControlAgencyInfo below
            ' follows the same pattern.
            If Trim(dr("DischargePort").ToString) <> "" Or Trim(dr("LoadPort").ToString) <> "" Then
                vXML.AppendLine("<PortInfo>")
                If Trim(dr("DischargePort").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<Discharge>{0}</Discharge>", dr("DischargePort").ToString))
                End If
                If Trim(dr("LoadPort").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<Load>{0}</Load>", dr("LoadPort").ToString))
                End If
                vXML.AppendLine("</PortInfo>")
            End If
            If Trim(dr("CtrlDischargePort").ToString) <> "" Or Trim(dr("CtrlReleasePort").ToString) <> "" Then
                vXML.AppendLine("<ControlAgencyInfo>")
                If Trim(dr("CtrlDischargePort").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<DischargePort>{0}</DischargePort>", dr("CtrlDischargePort").ToString))
                End If
                If Trim(dr("CtrlReleasePort").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<ReleasePort>{0}</ReleasePort>", dr("CtrlReleasePort").ToString))
                End If
                vXML.AppendLine("</ControlAgencyInfo>")
            End If
            vXML.AppendLine("<InformantInfo>")
            vXML.AppendLine(String.Format("<IDCardNumber>{0}</IDCardNumber>", dr("InformIDCard").ToString))
            ' Here GovCode decides the informant name: FDA rows get full escaping, and other rows
            ' write InformName as stored.
            If Trim(GovCode) = "FDA" Then
                Dim inform_name As String
                inform_name = dr("InformName").ToString
                inform_name = ReplaceSPChar(inform_name)
                vXML.AppendLine(String.Format("<Name>{0}</Name>", inform_name))
            Else
                vXML.AppendLine(String.Format("<Name>{0}</Name>", dr("InformName").ToString))
            End If
            vXML.AppendLine("</InformantInfo>")
            vXML.AppendLine(String.Format("<RegistrationID>{0}</RegistrationID>", dr("SenderRegistrationID").ToString))
            vXML.AppendLine("</DocumentControl>")
        Next
        Conn.CloseConnection(SqlConn)


        GenXMLControl = vXML.ToString
    End Function

    ''' <summary>
    ''' Escapes the five XML special characters. The ampersand must go first; otherwise the &amp;
    ''' inside &amp;lt; or &amp;quot; would itself become &amp;amp;, giving &amp;amp;lt;. Example: A
    ''' &amp; "B" &lt;C&gt; becomes A &amp;amp; &amp;quot;B&amp;quot; &amp;lt;C&amp;gt;.
    ''' </summary>
    Private Function ReplaceSPChar(ByVal text As String) As String
        text = text.Replace("&", "&amp;")
        text = text.Replace("'", "&apos;")
        text = text.Replace("""", "&quot;")
        text = text.Replace("<", "&lt;")
        text = text.Replace(">", "&gt;")
        Return text
    End Function

    ' The ampersand is replaced before the apostrophe, so the "&" in "&apos;" is not escaped again.
    Private Function EscapeAmpApos(ByVal text As String) As String
        ' Unlike ReplaceSPChar, this leaves double quotes and angle brackets unchanged, so a < in
        ' a name reaches the XML as is.
        Return text.Replace("&", "&amp;").Replace("'", "&apos;")
    End Function

    ''' <summary>
    ''' Works in two phases. It first reads GovCode from tblResGoodsControl, then reopens the
    ''' connection and writes one GoodsShipment element per tblResGoodsDetail row. Each element is
    ''' followed by Source, ProductionDetails and Authority children queried by RefNo and ItemNo.
    ''' </summary>
    Function GenXMLDetail(ByVal RefNo As String) As String
        '----- Get Director Gov Code -----
        Dim vSQL As String
        Dim GovCode As String
        vSQL = "Select * From tblResGoodsControl Where RefNo = '" & Replace(RefNo, "'", "''") & "'"
        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset(vSQL, "Control", SqlConn)
        dt = ds.Tables("Control")

        GovCode = ""
        ' When several control rows match, the last row's GOVCode wins. With none, GovCode stays
        ' empty and every non-FDA branch is taken.
        For Each dr In dt.Rows
            GovCode = dr("GOVCode").ToString
        Next

        ' The connection is closed after the GovCode lookup and reopened below. The detail query
        ' and all per-item child queries then share it until the final close.
        Conn.CloseConnection(SqlConn)
        '------------------------------

        Dim vXML As New System.Text.StringBuilder

        vSQL = "Select * From tblResGoodsDetail Where RefNo = '" & Replace(RefNo, "'", "''") & "'"

        SqlConn = Conn.OpenConnection(StrConn)
        ds = Conn.SelectDataset(vSQL, "Detail", SqlConn)
        dt = ds.Tables("Detail")

        For Each dr In dt.Rows
            vXML.AppendLine("<GoodsShipment>")
            vXML.AppendLine(String.Format("<ItemNumber>{0}</ItemNumber>", dr("ItemNo").ToString))

            vXML.AppendLine("<InvoiceInfo>")

            Dim invoice_num As String = ""

            invoice_num = dr("InvNo").ToString

            ' InvNo is escaped for every gov code, while the goods description below is escaped
            ' only for FDA.
            invoice_num = ReplaceSPChar(invoice_num)
            vXML.AppendLine(String.Format("<Number>{0}</Number>", invoice_num))
            ' InvDate is written unconditionally, so a blank or unparsable value makes CDate
            ' throw.
            vXML.AppendLine(String.Format("<Date>{0}</Date>", CDate(dr("InvDate").ToString).ToString("yyyy-MM-dd")))
            vXML.AppendLine(String.Format("<ItemNumber>{0}</ItemNumber>", dr("InvItem").ToString))
            vXML.AppendLine("</InvoiceInfo>")
            If Trim(dr("DeclarItem").ToString) <> "" Then
                vXML.AppendLine(String.Format("<DeclarationLineNumber>{0}</DeclarationLineNumber>", dr("DeclarItem").ToString))
            End If
            vXML.AppendLine("<GoodsDescription>")
            If Trim(GovCode) = "FDA" Then
                Dim gds_desc_TH, gds_desc_EN As String
                gds_desc_TH = dr("DescTH").ToString
                gds_desc_EN = dr("DescEN").ToString
                gds_desc_TH = ReplaceSPChar(gds_desc_TH)
                gds_desc_EN = ReplaceSPChar(gds_desc_EN)

                vXML.AppendLine(String.Format("<Thai>{0}</Thai>", gds_desc_TH))
                vXML.AppendLine(String.Format("<English>{0}</English>", gds_desc_EN))
            Else

                vXML.AppendLine(String.Format("<Thai>{0}</Thai>", dr("DescTH").ToString))
                vXML.AppendLine(String.Format("<English>{0}</English>", dr("DescEN").ToString))
            End If
            vXML.AppendLine("</GoodsDescription>")

            ' GoodsDangerous wraps whichever of the Thai and English dangerous-goods texts are
            ' non-blank and is left out when both are blank. Both texts are escaped for every gov
            ' code.
            If Trim(dr("DGDescTH").ToString) <> "" Or Trim(dr("DGDescEN").ToString) <> "" Then
                vXML.AppendLine("<GoodsDangerous>")
                If Trim(dr("DGDescTH").ToString) <> "" Then
                    Dim DGDescTH As String
                    DGDescTH = dr("DGDescTH").ToString
                    DGDescTH = ReplaceSPChar(DGDescTH)
                    vXML.AppendLine(String.Format("<Thai>{0}</Thai>", DGDescTH))
                End If
                If Trim(dr("DGDescEN").ToString) <> "" Then
                    Dim DGDescEn As String
                    DGDescEn = dr("DGDescEN").ToString
                    DGDescEn = ReplaceSPChar(DGDescEn)
                    vXML.AppendLine(String.Format("<English>{0}</English>", DGDescEn))
                End If
                vXML.AppendLine("</GoodsDangerous>")
            End If
            If Trim(dr("BrandName").ToString) <> "" Then
                Dim Brand As String
                Brand = dr("BrandName").ToString
                Brand = ReplaceSPChar(Brand)
                vXML.AppendLine(String.Format("<BrandName>{0}</BrandName>", Brand))
            End If
            If Trim(dr("DGGoodsInform").ToString) <> "" Then
                Dim DGGoodsInform As String
                DGGoodsInform = dr("DGGoodsInform").ToString
                DGGoodsInform = ReplaceSPChar(DGGoodsInform)
                vXML.AppendLine(String.Format("<DangerousGoodsAdditionalInformationText>{0}</DangerousGoodsAdditionalInformationText>", DGGoodsInform))
            End If
            If Trim(dr("Characteristic").ToString) <> "" Then
                If Trim(GovCode) = "FDA" Then
                    Dim Characteristic As String
                    Characteristic = dr("Characteristic").ToString
                    Characteristic = ReplaceSPChar(Characteristic)
                    vXML.AppendLine(String.Format("<Characteristic>{0}</Characteristic>", Characteristic))
                Else
                    vXML.AppendLine(String.Format("<Characteristic>{0}</Characteristic>", dr("Characteristic").ToString))
                End If
            End If
            ' TariffCode is zero-padded to twelve characters without trimming, so spaces count
            ' toward the length. 8471300 becomes 000008471300.
            vXML.AppendLine(String.Format("<TariffCode>{0}</TariffCode>", FullZero(dr("TariffCode").ToString, 12)))
            vXML.AppendLine(String.Format("<StatisticalCode>{0}</StatisticalCode>", dr("StatisticalCode").ToString))
            If Trim(dr("RestrictedGoodsCode").ToString) <> "" Then
                vXML.AppendLine(String.Format("<RestrictedGoodsCode>{0}</RestrictedGoodsCode>", dr("RestrictedGoodsCode").ToString))
            End If

            vXML.AppendLine("<QuantityInfo>")
            ' Qty and QtyUnit are always written, as stored text.
            vXML.AppendLine(String.Format("<Quantity>{0}</Quantity>", dr("Qty").ToString))
            vXML.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", dr("QtyUnit").ToString))
            vXML.AppendLine("</QuantityInfo>")
            ' And evaluates both sides here. NetWeightInfo needs both the weight and its unit to
            ' be non-blank, and PackageInfo below follows the same pair rule.
            If Trim(dr("NetWt").ToString) <> "" And Trim(dr("NetWtUnit").ToString) <> "" Then
                vXML.AppendLine("<NetWeightInfo>")
                vXML.AppendLine(String.Format("<Weight>{0}</Weight>", dr("NetWt").ToString))
                vXML.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", dr("NetWtUnit").ToString))
                vXML.AppendLine("</NetWeightInfo>")
            End If
            If Trim(dr("PackNo").ToString) <> "" And Trim(dr("PackUnit").ToString) <> "" Then
                vXML.AppendLine("<PackageInfo>")
                vXML.AppendLine(String.Format("<Amount>{0}</Amount>", dr("PackNo").ToString))
                vXML.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", dr("PackUnit").ToString))
                vXML.AppendLine("</PackageInfo>")
            End If
            If Trim(dr("Origin").ToString) <> "" Then
                vXML.AppendLine(String.Format("<OriginCountryCode>{0}</OriginCountryCode>", dr("Origin").ToString))
            End If
            If Trim(dr("Purchase").ToString) <> "" Then
                vXML.AppendLine(String.Format("<PurchaseCountryCode>{0}</PurchaseCountryCode>", dr("Purchase").ToString))
            End If

            ' AndAlso keeps CDec from running on a blank amount, and zero or negative amounts are
            ' left out. The element carries the stored text, not the parsed decimal. InvAmtBaht
            ' below follows the same rule.
            If Trim(dr("InvAmtForeign").ToString) <> "" AndAlso CDec(Trim(dr("InvAmtForeign").ToString)) > 0 Then
                vXML.AppendLine(String.Format("<InvoiceAmountForeign>{0}</InvoiceAmountForeign>", dr("InvAmtForeign").ToString))
            End If

            If Trim(dr("Currency").ToString) <> "" Then
                vXML.AppendLine(String.Format("<CurrencyCode>{0}</CurrencyCode>", dr("Currency").ToString))
            End If

            If Trim(dr("InvAmtBaht").ToString) <> "" AndAlso CDec(Trim(dr("InvAmtBaht").ToString)) > 0 Then
                vXML.AppendLine(String.Format("<InvoiceAmountBaht>{0}</InvoiceAmountBaht>", dr("InvAmtBaht").ToString))
            End If
            ' LocationInfo needs code, name and address all non-blank. Each remaining address part
            ' is then optional on its own.
            If (Trim(dr("GLocationCode").ToString) <> "" And Trim(dr("GLocationName").ToString) <> "" And Trim(dr("Address").ToString) <> "") Then
                vXML.AppendLine("<LocationInfo>")
                vXML.AppendLine(String.Format("<GoodsCode>{0}</GoodsCode>", dr("GLocationCode").ToString))
                vXML.AppendLine(String.Format("<GoodsName>{0}</GoodsName>", dr("GLocationName").ToString))
                vXML.AppendLine(String.Format("<StreetAndNumber>{0}</StreetAndNumber>", dr("Address").ToString))
                If Trim(dr("District").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<District>{0}</District>", dr("District").ToString))
                End If
                If Trim(dr("SubProvince").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<SubProvince>{0}</SubProvince>", dr("SubProvince").ToString))
                End If
                If Trim(dr("Province").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<Province>{0}</Province>", dr("Province").ToString))
                End If
                If Trim(dr("Postcode").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<Postcode>{0}</Postcode>", dr("Postcode").ToString))
                End If
                If Trim(dr("Tel").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<PhoneNumber>{0}</PhoneNumber>", dr("Tel").ToString))
                End If
                If Trim(dr("Fax").ToString) <> "" Then
                    vXML.AppendLine(String.Format("<FaxNumber>{0}</FaxNumber>", dr("Fax").ToString))
                End If
                vXML.AppendLine("</LocationInfo>")
            End If
            If Trim(dr("Manufacture").ToString) <> "" Then
                Dim Manufacture As String
                Manufacture = dr("Manufacture").ToString
                Manufacture = ReplaceSPChar(Manufacture)
                vXML.AppendLine(String.Format("<Manufacture>{0}</Manufacture>", Manufacture))
            End If
            If Trim(dr("Remark").ToString) <> "" Then
                Dim Remark As String
                Remark = dr("Remark").ToString
                Remark = ReplaceSPChar(Remark)
                vXML.AppendLine(String.Format("<Remark>{0}</Remark>", Remark))
            End If
            If Trim(dr("CertificateAnalysis").ToString) <> "" Then
                vXML.AppendLine(String.Format("<CertificateAnalysis>{0}</CertificateAnalysis>", dr("CertificateAnalysis").ToString))
            End If

            '-------------------- foreach Source -------------------
            Dim drs As System.Data.DataRow
            Dim str_Source As String
            Dim dss As New DataSet
            Dim dtS As New DataTable

            ' The child queries use the detail row's own RefNo and ItemNo, with quotes doubled, so
            ' each GoodsShipment gets only its own item's sources, production details and
            ' authorities.
            str_Source = "Select * From tblResGoodsSource Where RefNo = '" & Replace(dr("RefNo").ToString, "'", "''") & "' and ItemNo = '" _
                         & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            dss = Conn.SelectDataset(str_Source, "Source", SqlConn)
            dtS = dss.Tables("Source")
            ' Each source row becomes its own Source element. Amount is written only when
            ' non-blank.
            If dtS.Rows.Count > 0 Then
                For Each drs In dtS.Rows
                    vXML.AppendLine("<Source>")
                    vXML.AppendLine(String.Format("<LicenseNumber>{0}</LicenseNumber>", drs("LicenseNo").ToString))
                    vXML.AppendLine(String.Format("<SourceReference>{0}</SourceReference>", drs("SourceRefno").ToString))
                    vXML.AppendLine("<RadioactiveInfo>")
                    vXML.AppendLine(String.Format("<MaterialName>{0}</MaterialName>", drs("MaterialName").ToString))
                    vXML.AppendLine(String.Format("<Quantity>{0}</Quantity>", drs("Qty").ToString))
                    vXML.AppendLine(String.Format("<Unit>{0}</Unit>", drs("Unit").ToString))
                    vXML.AppendLine("</RadioactiveInfo>")
                    If Trim(drs("Amt").ToString) <> "" Then
                        vXML.AppendLine(String.Format("<Amount>{0}</Amount>", drs("Amt").ToString))
                    End If
                    vXML.AppendLine("</Source>")
                Next
            End If
            '-------------------------------------------------------

            '================= Production Detail ====================
            Dim drp As System.Data.DataRow
            Dim str_ProductDetail As String
            Dim dsp As New DataSet
            Dim dtP As New DataTable
            ' Ordering by seqSort fixes the order of the ProductionDetails elements.
            str_ProductDetail = "Select * From tblResGoodsProductDetail Where RefNo = '" & Replace(dr("RefNo").ToString, "'", "''") & "' and ItemNo = '" _
                         & Replace(dr("ItemNo").ToString, "'", "''") & "' order by seqSort"
            dsp = Conn.SelectDataset(str_ProductDetail, "tblResGoodsProductDetail", SqlConn)
            dtP = dsp.Tables("tblResGoodsProductDetail")
            If dtP.Rows.Count > 0 Then
                For Each drp In dtP.Rows
                    vXML.AppendLine("<ProductionDetails>")
                    vXML.AppendLine(String.Format("<LotNumber>{0}</LotNumber>", drp("LotNo").ToString))
                    vXML.AppendLine("<DateInfo>")
                    ' ManufactureDate and ExpiryDate are read as eight-digit yyyyMMdd text and
                    ' split by position into yyyy-MM-dd. A blank value produces "--", and a
                    ' shorter one produces empty parts.
                    vXML.AppendLine(String.Format("<Manufacturing>{0}</Manufacturing>", Mid(drp("ManufactureDate").ToString, 1, 4) & "-" & Mid(drp("ManufactureDate").ToString, 5, 2) & "-" & Mid(drp("ManufactureDate").ToString, 7, 2)))
                    vXML.AppendLine(String.Format("<Expiry>{0}</Expiry>", Mid(drp("ExpiryDate").ToString, 1, 4) & "-" & Mid(drp("ExpiryDate").ToString, 5, 2) & "-" & Mid(drp("ExpiryDate").ToString, 7, 2)))
                    vXML.AppendLine("</DateInfo>")
                    vXML.AppendLine("<MeasurementInfo>")
                    vXML.AppendLine(String.Format("<Measurement>{0}</Measurement>", drp("Measurement").ToString))
                    vXML.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", drp("MeasurementUnit").ToString))
                    vXML.AppendLine("</MeasurementInfo>")
                    vXML.AppendLine("<QuantityInfo>")
                    vXML.AppendLine(String.Format("<Quantity>{0}</Quantity>", drp("Qty").ToString))
                    vXML.AppendLine(String.Format("<UnitCode>{0}</UnitCode>", drp("QtyUnit").ToString))
                    vXML.AppendLine("</QuantityInfo>")
                    vXML.AppendLine("</ProductionDetails>")
                Next
            End If
            '==================================================

            '--------------- foreach Authority --------------------
            Dim dra As System.Data.DataRow
            Dim str_Auth As String
            Dim dsa As New DataSet
            Dim dtA As New DataTable

            str_Auth = "Select * From tblResGoodsAuthority Where RefNo = '" & Replace(dr("RefNo").ToString, "'", "''") & "' and ItemNo = '" _
                         & Replace(dr("ItemNo").ToString, "'", "''") & "'"
            dsa = Conn.SelectDataset(str_Auth, "tblResGoodsAuthority", SqlConn)
            dtA = dsa.Tables("tblResGoodsAuthority")
            ' Unlike Source and ProductionDetails, all authority rows go into a single Authority
            ' element as repeated issuer and license pairs. The element is left out when there are
            ' no rows.
            If dtA.Rows.Count > 0 Then
                vXML.AppendLine("<Authority>")
                For Each dra In dtA.Rows
                    vXML.AppendLine(String.Format("<LicenseIssueAuthority>{0}</LicenseIssueAuthority>", dra("LicenseIssue").ToString))
                    vXML.AppendLine(String.Format("<LicenseNumber>{0}</LicenseNumber>", dra("LicenseNo").ToString))
                Next
                vXML.AppendLine("</Authority>")
            End If
            '-------------------------------------------------------

            vXML.AppendLine("</GoodsShipment>")
        Next
        Conn.CloseConnection(SqlConn)


        GenXMLDetail = vXML.ToString
    End Function

    ''' <summary>
    ''' Returns the XML declaration and the opening root element with its namespace declarations.
    ''' The root stays open until FooterXML's closing tag is appended.
    ''' </summary>
    Function HeaderXML() As String
        Dim vXML As New System.Text.StringBuilder

        vXML.AppendLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        vXML.AppendLine("<RestrictedGoodsPermit xmlns=""http://ebxml.customs.go.th/XMLSchema/RestrictedGoodsPermit_1_10"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xsi:schemaLocation=""http://ebxml.customs.go.th/XMLSchema/RestrictedGoodsPermit_1_10 RestrictedGoodsPermit_1_10.xsd"">")
        HeaderXML = vXML.ToString
    End Function
    ''' <summary>
    ''' Closes the root opened by HeaderXML. Append, not AppendLine, leaves no trailing newline.
    ''' </summary>
    Function FooterXML() As String
        Dim vXML As New System.Text.StringBuilder
        vXML.Append("</RestrictedGoodsPermit>")
        FooterXML = vXML.ToString
    End Function
    ''' <summary>
    ''' These return a lone opening or closing GoodsShipment tag with no newline. GenXMLDetail
    ''' already wraps each of its rows in these tags itself.
    ''' </summary>
    Function HeaderGoodshipXML() As String
        Dim vXML As New System.Text.StringBuilder
        vXML.Append("<GoodsShipment>")
        HeaderGoodshipXML = vXML.ToString
    End Function
    Function FooterGoodshipXML() As String
        Dim vXML As New System.Text.StringBuilder
        vXML.Append("</GoodsShipment>")
        FooterGoodshipXML = vXML.ToString
    End Function

End Class
