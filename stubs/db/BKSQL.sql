-- Stand-in for the POS's main SQL Server database (BKSQL), as a SQLite script with sample rows.
CREATE TABLE MENUTYPE (
  TypeNo INTEGER PRIMARY KEY, TypeName TEXT NOT NULL,
  Price1Cap TEXT DEFAULT '', Price2Cap TEXT DEFAULT '', Price3Cap TEXT DEFAULT '', Remark TEXT DEFAULT ''
);
INSERT INTO MENUTYPE VALUES
 (1, '燒烤', '小份', '中份', '大份', '&H80FF80'),
 (2, '拉麵', '', '', '', '&HFFC080'),
 (3, '甜點', '', '', '', '&H8080FF'),
 (41, '外帶包材', '', '', '', 'IX'),
 (950, '服務費', '', '', '', 'POS');
WITH RECURSIVE n(x) AS (SELECT 4 UNION ALL SELECT x + 1 FROM n WHERE x < 40)
INSERT INTO MENUTYPE (TypeNo, TypeName) SELECT x, '類別' || printf('%02d', x) FROM n;

CREATE TABLE MENUITEM (
  RNo INTEGER PRIMARY KEY AUTOINCREMENT, TypeNo INTEGER, ItemNo INTEGER, ItemName TEXT,
  ItemType TEXT DEFAULT '', Price1 NUMERIC DEFAULT 0, Price2 NUMERIC DEFAULT 0, Price3 NUMERIC DEFAULT 0,
  KPtype TEXT DEFAULT '', CtrlFlag TEXT DEFAULT '', ItemCode TEXT DEFAULT '', ImgFile TEXT DEFAULT '',
  Remark TEXT DEFAULT '', AvailTime TEXT DEFAULT '', AvailQty NUMERIC DEFAULT 0, OpenCode TEXT DEFAULT '',
  UserID TEXT DEFAULT ''
);
INSERT INTO MENUITEM (TypeNo, ItemNo, ItemName, ItemType, Price1, Price2, Price3, KPtype, ItemCode, ImgFile, Remark) VALUES
 (1, 1, '雞肉串燒', 'A', 120, 180, 240, 'K1', '001_00001', '', '人氣'),
 (1, 2, '燒烤單價拼盤', 'A', 300, 450, 600, 'K1', '001_00002', '', ''),
 (1, 3, '烤香菇', 'A', 80, 120, 160, 'K1', '', '&HC0C0FF', '素食'),
 (3, 1, '布丁', 'C', 60, 0, 0, 'K3', '', '', ''),
 (3, 950, '餐具費', 'C', 10, 0, 0, '', '', '', '');
WITH RECURSIVE n(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM n WHERE x < 35)
INSERT INTO MENUITEM (TypeNo, ItemNo, ItemName, ItemType, Price1, KPtype)
 SELECT 2, x, '拉麵' || printf('%02d', x), 'B', 200 + x, 'K2' FROM n;

CREATE TABLE MENUNOTE (TypeNo INTEGER, ListNo INTEGER, ItemNote TEXT, Remark TEXT DEFAULT '');
INSERT INTO MENUNOTE VALUES (1, 1, '不要辣', ''), (2, 1, '加麵', ''), (2, 2, '少油', '');

CREATE TABLE TBLINFO (AreaNo TEXT, TblNo TEXT, TblName TEXT, TblType TEXT, TblSeat INTEGER, Remark TEXT DEFAULT '');
INSERT INTO TBLINFO VALUES ('A', '01', 'A1桌', '4', 4, ''), ('A', '02', 'A2桌', '2', 2, ''), ('B', '01', '包廂', '8', 8, '');

CREATE TABLE XXCODE (CodeType TEXT, Code TEXT, Dscp TEXT, ProgCode TEXT DEFAULT '', DscpE TEXT DEFAULT '', Remark TEXT DEFAULT '');
INSERT INTO XXCODE VALUES ('PAY', '01', '現金', '', 'Cash', ''), ('PAY', '02', '信用卡', '', 'Credit card', '');

-- The POS's parameter table, read by GetParamValue.
CREATE TABLE PARAM (ParamName TEXT PRIMARY KEY, ParamValue TEXT);
INSERT INTO PARAM VALUES ('MenuID', 'A');
