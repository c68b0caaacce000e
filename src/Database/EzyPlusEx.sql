-- EzyPlusEx: EzyPlus export declarations database (connection ConStrEX), read only, holding just the tables and columns the program reads.

-- Declaration header. INV_HDR must not also have DEPAR_DATE: hin.*, hd.DEPAR_DATE is read by name.
CREATE TABLE HDEC (
  Refno varchar(35) NULL,
  DEPAR_DATE datetime NULL
);

-- INVNO may hold several invoice numbers separated by commas.
CREATE TABLE INV_HDR (
  REFNO varchar(35) NULL,
  INVNO varchar(255) NULL,
  DATET datetime NULL,
  EXIMDATE datetime NULL,
  DOCTYPE varchar(1) NULL,
  CMCODE varchar(35) NULL,
  VESNAME1 nvarchar(255) NULL,
  PURCTRY varchar(2) NULL,
  DESCTRY varchar(2) NULL,
  LOAD_PORT varchar(5) NULL
);

-- DES1..3 and THDES1..3 are joined into one description of at most 512 characters.
CREATE TABLE INV_DET (
  REFNO varchar(35) NULL,
  INVNO varchar(35) NULL,
  INVDATE datetime NULL,
  ITEM int NULL,
  PRODUCT_ID varchar(35) NULL,
  DES1 nvarchar(170) NULL,
  DES2 nvarchar(170) NULL,
  DES3 nvarchar(170) NULL,
  THDES1 nvarchar(170) NULL,
  THDES2 nvarchar(170) NULL,
  THDES3 nvarchar(170) NULL,
  QTY decimal(18,3) NULL,
  QTYU varchar(3) NULL,
  WEIGHT decimal(18,3) NULL,
  WEIGHTU varchar(3) NULL,
  NUMPKG int NULL,
  UNITPKG varchar(2) NULL,
  AMTF decimal(18,2) NULL,
  AMTB decimal(18,2) NULL,
  ORICTRY varchar(2) NULL,
  PURCTY varchar(2) NULL,
  INVCURR varchar(3) NULL,
  INVEXCH decimal(18,6) NULL,
  BRAND nvarchar(35) NULL,
  TARCL varchar(12) NULL,
  TARST varchar(3) NULL
);

-- Company name = PREFIX_TH + THAIDESCR.
CREATE TABLE COMPANY (
  CMCODE varchar(35) NULL,
  TAX_ID varchar(17) NULL,
  BRANCH_NO varchar(6) NULL,
  PREFIX_TH nvarchar(55) NULL,
  THAIDESCR nvarchar(200) NULL
);

CREATE TABLE PRODUCT (
  PRODUCT_ID varchar(35) NULL,
  THDES1 nvarchar(255) NULL
);
