-- AP601 store database (PostgreSQL). Dates are 'yyyy/MM/dd' text, as the code types and compares them
-- (FileDate 'yyyy/MM/dd HH:mm:ss'); UpdDate is a timestamp; amounts are numeric. A NULL reads as "".

-- Order header.
CREATE TABLE PO_H (
  RNo          serial PRIMARY KEY,
  SourceID     varchar(20)  DEFAULT '',
  OrderType    varchar(10)  DEFAULT '',
  OrderNo      varchar(30)  NOT NULL,
  OrderDate    varchar(10)  DEFAULT '',
  AreaCode     varchar(10)  DEFAULT '',
  CustName     varchar(60)  DEFAULT '',
  VIPNo        varchar(20)  DEFAULT '',
  Addr         varchar(200) DEFAULT '',
  TEL1         varchar(30)  DEFAULT '',
  TEL2         varchar(30)  DEFAULT '',
  UBNo         varchar(10)  DEFAULT '',
  INVCustName  varchar(60)  DEFAULT '',  -- a child order (分批交貨) holds its parent's OrderNo here
  INVType      varchar(10)  DEFAULT '',
  PayType      varchar(20)  DEFAULT '',
  ShipDate     varchar(10)  DEFAULT '',
  ShipTime     varchar(10)  DEFAULT '',
  ShipCustName varchar(60)  DEFAULT '',
  ShipAddr     varchar(200) DEFAULT '',
  ShipTerm     varchar(20)  DEFAULT '',
  ShipTEL1     varchar(30)  DEFAULT '',
  ShipTEL2     varchar(30)  DEFAULT '',
  Discount     numeric DEFAULT 0,
  MiscAmt      numeric DEFAULT 0,
  PayedAmt     numeric DEFAULT 0,
  Amt          numeric DEFAULT 0,
  INVMark      varchar(10)  DEFAULT '',
  ClearMark    varchar(10)  DEFAULT '',
  Status       varchar(20)  DEFAULT '',
  Remark       varchar(200) DEFAULT '',
  POSID        varchar(10)  DEFAULT '',
  UserID       varchar(20)  DEFAULT '',
  UpdUserID    varchar(60)  DEFAULT '',
  StoreID      varchar(10)  DEFAULT '',
  FileDate     varchar(19)  DEFAULT to_char(now(), 'YYYY/MM/DD HH24:MI:SS'),
  UpdDate      timestamp(0) DEFAULT now()
);
CREATE INDEX PO_H_OrderNo ON PO_H (OrderNo);
CREATE INDEX PO_H_INVCustName ON PO_H (INVCustName);

-- Order lines.
CREATE TABLE PO_I (
  RNo          serial PRIMARY KEY,
  SourceID     varchar(20)  DEFAULT '',
  OrderType    varchar(10)  DEFAULT '',
  OrderNo      varchar(30)  NOT NULL,
  OrderDate    varchar(10)  DEFAULT '',
  AreaCode     varchar(10)  DEFAULT '',
  ShipDate     varchar(10)  DEFAULT '',
  ShipTime     varchar(10)  DEFAULT '',
  PayType      varchar(20)  DEFAULT '',
  ListNo       integer      DEFAULT 0,
  TypeNo       integer      DEFAULT 0,
  TypeName     varchar(40)  DEFAULT '',
  ItemName     varchar(60)  DEFAULT '',
  Price        numeric DEFAULT 0,
  PriceType    varchar(2)   DEFAULT '',
  PriceCap     varchar(20)  DEFAULT '',
  Qty          numeric DEFAULT 0,
  Amt          numeric DEFAULT 0,
  KPType       varchar(10)  DEFAULT '',
  ItemType     varchar(4)   DEFAULT '',
  ItemCode     varchar(20)  DEFAULT '',
  DelMark      varchar(2)   DEFAULT '',
  Remark       varchar(200) DEFAULT '',
  POSID        varchar(10)  DEFAULT '',
  UserID       varchar(20)  DEFAULT '',
  UpdUserID    varchar(60)  DEFAULT '',
  StoreID      varchar(10)  DEFAULT '',
  FileDate     varchar(19)  DEFAULT to_char(now(), 'YYYY/MM/DD HH24:MI:SS'),
  UpdDate      timestamp(0) DEFAULT now()
);
CREATE INDEX PO_I_OrderNo ON PO_I (OrderNo);

-- Codes and their descriptions, by code type (ShipTerm, PayType, OrderType, …).
CREATE TABLE xxCode (
  CodeType varchar(20)  NOT NULL,
  Code     varchar(20)  NOT NULL,
  Dscp     varchar(60)  NOT NULL DEFAULT '',
  Remark   varchar(100) NOT NULL DEFAULT '',
  PRIMARY KEY (CodeType, Code)
);

-- Menu categories. TypeNo below 900 are shown; Remark 'X' hides one, '&H…' is its button colour.
CREATE TABLE MENUTYPE (
  TypeNo    integer PRIMARY KEY,
  TypeName  varchar(40)  NOT NULL,
  Price1Cap varchar(20)  NOT NULL DEFAULT '',
  Price2Cap varchar(20)  NOT NULL DEFAULT '',
  Price3Cap varchar(20)  NOT NULL DEFAULT '',
  Discount  integer      NOT NULL DEFAULT 0,  -- percent of the price kept (1-99), 0 = none
  Remark    varchar(100) NOT NULL DEFAULT ''
);

-- Menu items. Side items of a set live under TypeNo >= 10000, Remark = the set item's name,
-- grouped by CtrlFlag.
CREATE TABLE MENUITEM (
  RNo       serial PRIMARY KEY,
  TypeNo    integer      NOT NULL,
  ItemNo    integer      NOT NULL,
  ItemName  varchar(60)  NOT NULL,
  ItemCode  varchar(20)  NOT NULL DEFAULT '',
  ItemType  varchar(4)   NOT NULL DEFAULT '',
  KPtype    varchar(10)  NOT NULL DEFAULT '',
  CtrlFlag  varchar(10)  NOT NULL DEFAULT '',
  OpenCode  varchar(2)   NOT NULL DEFAULT '',   -- Y = open price, typed at the sale
  AvailTime varchar(20)  NOT NULL DEFAULT '',
  Price1    numeric NOT NULL DEFAULT 0,
  Price2    numeric NOT NULL DEFAULT 0.01, -- 0.01 = no such price
  Price3    numeric NOT NULL DEFAULT 0.01,
  ImgFile   varchar(100) NOT NULL DEFAULT '',
  Remark    varchar(100) NOT NULL DEFAULT ''
);

-- Notes (flavours) offered for the items of a category.
CREATE TABLE MENUNOTE (
  TypeNo   integer      NOT NULL,
  ListNo   integer      NOT NULL,
  ItemNote varchar(40)  NOT NULL,
  Remark   varchar(60)  NOT NULL DEFAULT '',
  PRIMARY KEY (TypeNo, ListNo)
);

-- Store parameters (FitsConnection.GetParamValue).
CREATE TABLE Param (
  ParamName  varchar(40) PRIMARY KEY,
  ParamValue varchar(200) NOT NULL DEFAULT ''
);

-- Number counters: the last number drawn per series and key (FitsConnection.GetNextXXNo).
CREATE TABLE XXNo (
  XXType varchar(10) NOT NULL,
  XXKey  varchar(20) NOT NULL,
  LastNo integer     NOT NULL,
  PRIMARY KEY (XXType, XXKey)
);

-- Program log (FitsConnection.WriteAPLog).
CREATE TABLE APLog (
  RNo     serial PRIMARY KEY,
  LogTime timestamp(0) NOT NULL DEFAULT now(),
  ProgID  varchar(40)  NOT NULL DEFAULT '',
  Action  varchar(60)  NOT NULL DEFAULT '',
  Detail  text         NOT NULL DEFAULT ''
);
