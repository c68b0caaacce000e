-- EzyPlusRef: EzyPlus reference database (connection StrEzyConn): tariff codes, statistical codes, vessels.

-- Statistical codes. Column order matters: Master_Statistic styles the grid by position (10 columns, CRE_AME hidden).
CREATE TABLE REFTRS (
  TAR_CL varchar(12) NOT NULL,
  TAR_ST varchar(3) NOT NULL,
  THAIDESCR nvarchar(256) NULL,
  ENGDESCR nvarchar(256) NULL,
  G_UNIT varchar(3) NULL,
  ANN_NO varchar(10) NULL,
  ANN_DATE datetime NULL,
  STR_DATE datetime NULL,
  FIN_DATE datetime NULL,
  CRE_AME varchar(35) NULL,
  PRIMARY KEY (TAR_CL, TAR_ST)
);

-- Tariff codes. Column order matters: Master_Tariff styles the grid by position (6 columns, CRE_AME hidden).
CREATE TABLE REFTRC (
  TAR_CL varchar(12) NOT NULL PRIMARY KEY,
  THAIDESCR nvarchar(3000) NULL,
  ENGDESCR nvarchar(3000) NULL,
  STR_DATE datetime NULL,
  FIN_DATE datetime NULL,
  CRE_AME varchar(35) NULL
);

-- Vessel names for the vessel list of the permit screen.
CREATE TABLE RFVSL (
  VES_NAME nvarchar(255) NULL
);
