-- RGPermit: main database of the Restricted Goods Permit program (connection StrConn), with the tables and columns the program uses.

-- Permit declaration header. RefNo = CarrierCode (4) + running number (9 digits).
CREATE TABLE tblResGoodsControl (
  RefNo varchar(13) NOT NULL PRIMARY KEY,
  ReqFastName nvarchar(255) NULL,
  CtrlAgentCode varchar(35) NULL,
  CompanyTaxNo varchar(17) NULL,
  CompanyBranch varchar(6) NULL,
  AttorIDCard varchar(35) NULL,
  CompanyName nvarchar(255) NULL,
  ArrivalDate datetime NULL,
  DepartureDate datetime NULL,
  LicenseType varchar(35) NULL,
  VesselName nvarchar(255) NULL,
  ConsignmentCN varchar(2) NULL,
  DestinationCN varchar(2) NULL,
  DischargePort varchar(5) NULL,
  LoadPort varchar(5) NULL,
  CtrlDischargePort varchar(35) NULL,
  CtrlReleasePort varchar(35) NULL,
  InformIDCard varchar(35) NULL,
  InformName nvarchar(255) NULL,
  SenderRegistrationID varchar(35) NULL,
  Status varchar(1) NULL,
  LastUser varchar(50) NULL,
  LastUpdate datetime NULL,
  GOVCode varchar(20) NULL,
  INVNO varchar(35) NULL,
  INVDate datetime NULL,
  SendDate datetime NULL,
  RestrictedgoodspermitNo varchar(35) NULL,
  RestrictedgoodspermitDate datetime NULL,
  RestrictedgoodsExpiredDate datetime NULL
);

-- Permit items (ItemNo is set to 0 for a moment while an item is moved).
CREATE TABLE tblResGoodsDetail (
  RefNo varchar(13) NOT NULL,
  ItemNo int NOT NULL,
  InvNo varchar(35) NULL,
  InvDate datetime NULL,
  InvItem int NULL,
  DeclarItem int NULL,
  DescTH nvarchar(512) NULL,
  DescEN nvarchar(512) NULL,
  DGDescTH nvarchar(512) NULL,
  DGDescEN nvarchar(512) NULL,
  BrandName nvarchar(35) NULL,
  DGGoodsInform nvarchar(512) NULL,
  Characteristic nvarchar(255) NULL,
  TariffCode varchar(12) NULL,
  StatisticalCode varchar(3) NULL,
  RestrictedGoodsCode varchar(35) NULL,
  Qty decimal(18,3) NULL,
  QtyUnit varchar(3) NULL,
  NetWt decimal(18,3) NULL,
  NetWtUnit varchar(3) NULL,
  PackNo int NULL,
  PackUnit varchar(2) NULL,
  Origin varchar(2) NULL,
  Purchase varchar(2) NULL,
  InvAmtForeign decimal(18,2) NULL,
  Currency varchar(3) NULL,
  ExchangeRate decimal(18,6) NULL,
  InvAmtBaht decimal(18,2) NULL,
  GLocationCode varchar(35) NULL,
  GLocationName nvarchar(256) NULL,
  Address nvarchar(70) NULL,
  District nvarchar(35) NULL,
  SubProvince nvarchar(35) NULL,
  Province nvarchar(35) NULL,
  Postcode varchar(9) NULL,
  Tel varchar(35) NULL,
  Fax varchar(35) NULL,
  Manufacture nvarchar(70) NULL,
  Remark nvarchar(255) NULL,
  CertificateAnalysis varchar(35) NULL,
  Status varchar(1) NULL,
  LastUpdate datetime NULL,
  LastUser varchar(50) NULL,
  ProductID varchar(35) NULL,
  GOVCode varchar(20) NULL,
  PRIMARY KEY (RefNo, ItemNo)
);

-- Licences of an item (several per item, one for FDA).
CREATE TABLE tblResGoodsAuthority (
  RefNo varchar(13) NOT NULL,
  ItemNo int NOT NULL,
  LicenseIssue varchar(17) NOT NULL,
  LicenseNo varchar(35) NOT NULL,
  PRIMARY KEY (RefNo, ItemNo, LicenseIssue, LicenseNo)
);

-- Lot lines of an item (FDA). Dates are yyyyMMdd text, 99991231 = no expiry.
CREATE TABLE tblResGoodsProductDetail (
  RefNo varchar(13) NOT NULL,
  ItemNo int NOT NULL,
  LotNo varchar(30) NULL,
  ManufactureDate varchar(8) NULL,
  ExpiryDate varchar(8) NULL,
  Measurement decimal(18,3) NULL,
  MeasurementUnit varchar(3) NULL,
  Qty decimal(18,3) NULL,
  QtyUnit varchar(3) NULL,
  seqSort int NOT NULL,
  NoLot varchar(1) NULL,
  PRIMARY KEY (RefNo, ItemNo, seqSort)
);

-- Source materials of an item (OAEP). Amt is written as quoted text and may be empty.
CREATE TABLE tblResGoodsSource (
  RefNo varchar(13) NOT NULL,
  ItemNo int NOT NULL,
  LicenseNo varchar(35) NOT NULL,
  SourceRefno varchar(35) NULL,
  MaterialName nvarchar(255) NULL,
  Qty decimal(18,3) NULL,
  Unit varchar(35) NULL,
  Amt varchar(35) NULL,
  PRIMARY KEY (RefNo, ItemNo, LicenseNo)
);

-- Change log. ID is an IDENTITY column, as the code uses it (never inserted, only ORDER BY ID).
CREATE TABLE tblActivityLog (
  ID int IDENTITY(1,1) NOT NULL,
  REFNO varchar(13) NULL,
  INDICATOR varchar(3) NULL,
  ITEM varchar(10) NULL,
  DESCRIPT nvarchar(255) NULL,
  USERNAME varchar(50) NULL,
  LSTUpdate datetime NULL
);

-- Sending profiles. ID is an IDENTITY column, as the code uses it (never inserted, read back to reload a profile).
CREATE TABLE tblConfig (
  ID int IDENTITY(1,1) NOT NULL,
  TaxNo varchar(17) NOT NULL,
  Branch varchar(6) NOT NULL,
  AttorIDCard varchar(35) NOT NULL,
  Name nvarchar(255) NULL,
  XMLUserID varchar(35) NULL,
  CarrierCode varchar(4) NULL,
  PreArrivalRunning int NULL,
  RequestRunnning int NULL,
  gateway varchar(10) NULL,
  active varchar(1) NULL,
  InformIDCard varchar(35) NULL,
  PathSendXMLFile nvarchar(260) NULL,
  PathReceiveXMLFile nvarchar(260) NULL,
  PathAuditLogFile nvarchar(260) NULL,
  ProgramForReceiveXMLFile nvarchar(260) NULL,
  PathReceiveResponse nvarchar(260) NULL,
  PRIMARY KEY (TaxNo, Branch, AttorIDCard)
);

-- Owner profile: one row (updates have no WHERE).
CREATE TABLE tblOwnerFreeZone (
  Com_Tax_No varchar(17) NULL,
  Com_Branch varchar(6) NULL,
  Com_name nvarchar(255) NULL,
  Tax_Incentive_ID varchar(50) NULL,
  User_Id varchar(35) NULL,
  Broker_Tax_No varchar(17) NULL,
  Broker_Branch varchar(6) NULL,
  UpdateDate datetime NULL,
  RATE decimal(18,2) NULL,
  PATHREPORT nvarchar(260) NULL
);

-- id is an IDENTITY column, as the code uses it (never inserted, used to update and delete a row).
CREATE TABLE tblFactoryFreeZone (
  id int IDENTITY(1,1) NOT NULL,
  Com_Tax_No varchar(17) NULL,
  Com_Branch varchar(6) NULL,
  Com_name nvarchar(255) NULL,
  Tax_Incentive_Id varchar(50) NULL,
  OwerFreeZone_Com_Tax varchar(17) NULL,
  UpdateDate datetime NULL
);

-- id is an IDENTITY column, as the code uses it (never inserted, used to update and delete a row).
CREATE TABLE tblUser (
  id int IDENTITY(1,1) NOT NULL,
  UserName varchar(50) NULL,
  Password varchar(50) NULL,
  Name nvarchar(255) NULL,
  role varchar(1) NULL
);

CREATE TABLE tblCustomer (
  CustomerCode varchar(50) NOT NULL PRIMARY KEY,
  CustomerName nvarchar(120) NULL,
  CustomerNameEng nvarchar(70) NULL,
  Adress nvarchar(512) NULL,
  District nvarchar(35) NULL,
  SubProvince nvarchar(35) NULL,
  Province nvarchar(35) NULL,
  PostCode varchar(35) NULL,
  CountryCode varchar(2) NULL,
  Company_tax_no varchar(17) NULL,
  Company_branch varchar(6) NULL,
  PersonalID varchar(17) NULL
);

CREATE TABLE tblPersonal (
  PersonalID varchar(35) NOT NULL PRIMARY KEY,
  PersonalName nvarchar(255) NULL,
  FlagInform varchar(1) NULL
);

CREATE TABLE tblProduct (
  TaxNo varchar(17) NOT NULL,
  ProductID varchar(35) NOT NULL,
  RestrictedGoodsCode varchar(35) NULL,
  TariffCode varchar(12) NULL,
  StatisticalCode varchar(3) NULL,
  DescTH nvarchar(512) NULL,
  DescEN nvarchar(512) NULL,
  DGDescTH nvarchar(512) NULL,
  DGDescEN nvarchar(512) NULL,
  BrandName nvarchar(35) NULL,
  DGGoodsInform nvarchar(512) NULL,
  Characteristic nvarchar(255) NULL,
  OriginCN varchar(2) NULL,
  LicenseIssue varchar(17) NULL,
  LicenseNo varchar(35) NULL,
  MakerName nvarchar(70) NULL,
  seqProduct varchar(3) NULL,
  PermitNo varchar(12) NULL,
  RecvNo varchar(12) NULL,
  PRIMARY KEY (TaxNo, ProductID)
);

CREATE TABLE tblMeasurement (
  ProductID varchar(35) NOT NULL PRIMARY KEY,
  Volumn decimal(18,3) NULL,
  VolumnUnit varchar(3) NULL
);

CREATE TABLE tblAuthority (
  GOVCode varchar(20) NULL,
  LicenseIssue varchar(17) NOT NULL,
  LicenseNo varchar(35) NOT NULL,
  TaxNo varchar(17) NULL,
  GroupName nvarchar(255) NULL,
  PRIMARY KEY (LicenseIssue, LicenseNo)
);

-- Agencies. The grid of Master_Govtax styles columns by position: TaxID, SName, FNameTH, FNameEN.
CREATE TABLE tblGOVTax (
  TaxID varchar(17) NULL,
  SName varchar(20) NOT NULL PRIMARY KEY,
  FNameTH nvarchar(255) NULL,
  FNameEN nvarchar(255) NULL
);

-- Column order matters: Master_ReqFactName styles the grid by position.
CREATE TABLE tblReqFactName (
  GOVCode varchar(20) NOT NULL,
  ReqFactName nvarchar(255) NOT NULL,
  PRIMARY KEY (GOVCode, ReqFactName)
);

CREATE TABLE tblRestrictedGoods (
  GOVCode varchar(20) NOT NULL,
  RestrictedGoodsCode varchar(35) NOT NULL,
  RestrictedGoodsDesc nvarchar(255) NULL,
  PRIMARY KEY (GOVCode, RestrictedGoodsCode)
);

CREATE TABLE tblCtrlAgentPort (
  GOVCode varchar(20) NOT NULL,
  Portcode varchar(4) NOT NULL,
  FName nvarchar(35) NULL,
  PRIMARY KEY (GOVCode, Portcode)
);

CREATE TABLE tblLicenseType (
  LicenseTypeID varchar(35) NOT NULL PRIMARY KEY,
  LicenseType nvarchar(255) NULL
);

CREATE TABLE tblLocationGoods (
  LocationCode varchar(35) NOT NULL PRIMARY KEY,
  LocationName nvarchar(256) NULL,
  Adress nvarchar(70) NULL,
  District nvarchar(35) NULL,
  SubProvince nvarchar(35) NULL,
  Province nvarchar(35) NULL,
  PostCode varchar(9) NULL,
  Tel varchar(35) NULL,
  Fax varchar(35) NULL
);

CREATE TABLE tblCountry (
  CountryCode varchar(2) NOT NULL PRIMARY KEY,
  CountryName nvarchar(35) NULL
);

-- Column order matters (grid styled by position): code, base, baht rate, start, end.
CREATE TABLE tblCurrency (
  CurrencyCountryCode varchar(3) NOT NULL,
  BaseCurrency decimal(18,2) NULL,
  BathCurrency decimal(18,6) NULL,
  StartDate datetime NOT NULL,
  EndDate datetime NULL,
  PRIMARY KEY (CurrencyCountryCode, StartDate)
);

CREATE TABLE tblCurrencyIM (
  CurrencyCountryCode varchar(3) NOT NULL,
  BaseCurrency decimal(18,2) NULL,
  BathCurrency decimal(18,6) NULL,
  StartDate datetime NOT NULL,
  EndDate datetime NULL,
  PRIMARY KEY (CurrencyCountryCode, StartDate)
);

CREATE TABLE tblUnit (
  UnitCode varchar(3) NOT NULL PRIMARY KEY,
  UnitName nvarchar(35) NULL
);

CREATE TABLE tblPackUnit (
  UnitCode varchar(3) NOT NULL PRIMARY KEY,
  UnitName nvarchar(35) NULL
);

CREATE TABLE port_lodgement (
  lodgement_code varchar(4) NOT NULL PRIMARY KEY,
  lodgement_name nvarchar(100) NULL
);

-- Column order matters (grid styled by position).
CREATE TABLE tblBroker (
  Broker_tax_no varchar(17) NOT NULL,
  Broker_branch varchar(6) NOT NULL,
  BrokerName nvarchar(120) NULL,
  PRIMARY KEY (Broker_tax_no, Broker_branch)
);

-- Invoices copied in from the EzyPlus declarations. Act_TO NULL = not yet made into permits.
CREATE TABLE tblINV_HDR (
  INVNO varchar(35) NOT NULL PRIMARY KEY,
  COMP_NAME nvarchar(255) NULL,
  DEPAR_DATE datetime NULL,
  COMP_TAX varchar(17) NULL,
  COMP_BRANC varchar(6) NULL,
  VES_NAME nvarchar(255) NULL,
  PUR_CO varchar(2) NULL,
  DES_CO varchar(2) NULL,
  LOAD_PORT varchar(5) NULL,
  DISC_PORT varchar(5) NULL,
  INVDATE datetime NULL,
  Act_TO varchar(255) NULL
);

CREATE TABLE tblINV_DET (
  INVNO varchar(35) NOT NULL,
  INVITEM int NOT NULL,
  INVDATE datetime NULL,
  THDESC nvarchar(512) NULL,
  ENDESC nvarchar(512) NULL,
  BRAND nvarchar(35) NULL,
  TARCL varchar(12) NULL,
  TARST varchar(3) NULL,
  QTY decimal(18,3) NULL,
  QTYU varchar(3) NULL,
  WEIGHT decimal(18,3) NULL,
  WEIGHTU varchar(3) NULL,
  NUMPKG int NULL,
  UNITPKG varchar(2) NULL,
  ORICTRY varchar(2) NULL,
  PURCTY varchar(2) NULL,
  AMTF decimal(18,2) NULL,
  INVCURR varchar(3) NULL,
  INVEXCH decimal(18,6) NULL,
  AMTB decimal(18,2) NULL,
  PRODUCTID varchar(35) NULL,
  Characteristic nvarchar(255) NULL,
  LicenseIssue varchar(17) NULL,
  LicenseNo varchar(35) NULL,
  PRIMARY KEY (INVNO, INVITEM)
);

CREATE TABLE tblINV_ATH (
  INVOICE varchar(35) NOT NULL,
  PRODUCT_ID varchar(35) NOT NULL,
  LicenseIssue varchar(17) NOT NULL,
  LicenseNo varchar(35) NULL,
  PRIMARY KEY (INVOICE, PRODUCT_ID, LicenseIssue)
);

-- Written by the message sending and receiving side, which is not in this program. Read and deleted here.
CREATE TABLE tblResponse (
  RefNo varchar(13) NULL,
  Senddate datetime NULL,
  rcvdate datetime NULL,
  Status varchar(1) NULL,
  InvoiceNo varchar(35) NULL,
  InvoiceItem int NULL,
  LicenseIssue varchar(17) NULL,
  Message nvarchar(1000) NULL
);

-- Send counter, written by the sending side, which is not in this program. Read, updated and deleted here.
CREATE TABLE tblTrans_Cnt (
  RefNo varchar(13) NULL,
  SendDate datetime NULL,
  SendTime varchar(20) NULL,
  INVNO varchar(35) NULL,
  CompanyTaxNo varchar(17) NULL,
  RATE decimal(18,2) NULL,
  USERNAME varchar(50) NULL,
  GOVCODE varchar(20) NULL,
  Mailbox varchar(4) NULL,
  SendFlg varchar(1) NULL
);

-- Used only by code nothing calls (frmImportXML.Setdata_new).
CREATE TABLE tblRunning (
  MessageName varchar(50) NULL,
  flag varchar(1) NULL,
  active varchar(1) NULL,
  running int NULL,
  CR_Code varchar(4) NULL
);

-- Used only by code nothing calls (Cls_ActivityLog). ID is an IDENTITY column, as that code uses it.
CREATE TABLE tblActivityResponse (
  ID int IDENTITY(1,1) NOT NULL,
  ReferenceNo varchar(50) NULL,
  EntryNo varchar(50) NULL,
  StatDatetime datetime NULL,
  CSVDatetime datetime NULL
);

-- Used only by code nothing calls (Cls_XMLTemplate.GenXML).
CREATE TABLE AFRContainer (
  BLK_BKG_NO varchar(50) NULL,
  BLNo varchar(50) NULL,
  CONTAINER_NO varchar(20) NULL,
  SEAL_NO varchar(50) NULL,
  CONTAINER_TYPE varchar(10) NULL,
  COMMODITY nvarchar(255) NULL,
  MARKS_NO nvarchar(255) NULL,
  QTY int NULL,
  PKG_CODE varchar(10) NULL,
  WEIGHT decimal(18,3) NULL,
  VOLUME decimal(18,3) NULL
);
