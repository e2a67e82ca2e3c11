-- The program's own extension database (MenuExt.db): one row a coded item, and one a type (TYPENO_n).
-- The ENG/JP columns are added by the program at start (UpdMenuExtDB).
CREATE TABLE ItemExt (
  RNo INTEGER PRIMARY KEY AUTOINCREMENT,
  ItemCode TEXT(50),
  ItemDscp TEXT(200),
  Remark TEXT(200),
  FileDate TEXT,
  DispName TEXT(50),
  NoMPO INTEGER DEFAULT 0
);
INSERT INTO ItemExt (ItemCode, ItemDscp, Remark, FileDate, DispName, NoMPO) VALUES
 ('001_00001', '炭火慢烤的雞肉串', '', '2026-01-01 00:00:00', '雞肉串', 0),
 ('001_00002', '', '', '2026-01-01 00:00:00', '', 1);
