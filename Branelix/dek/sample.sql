-- The sample quota library (定额库) that ships with the program, as SQL. The build makes
-- dek\sample.mdb from it beside Branelix.exe when that file is missing (sqlite3); the program
-- opens it through the OleDb stand-in (stubs/OleDb), which hands on to SQLite.
-- One table set with the suffix JZ (DEJZ CLJZ DATAJZ DIRJZ), the appendix set FuLu*, Sub, Other
-- and the FL_* fee tables, with the table and column names the code uses.
-- Numbers are DOUBLE (Mono.Data.Sqlite would give REAL back as Single); text is VARCHAR(n), which
-- frmAdd reads back as the boxes' MaxLength; text keys the code compares with '=' are NOCASE, as
-- Jet compares without case. Column order matters where the code reads by position (DE*, CL*,
-- FL_Table_*). Every quota's frg/fcl/fjx is the sum of price x quantity of its labour/material/
-- machine rows, and jj = frg + fcl + fjx.
-- Other holds the row 'Number' with no value, so DataADO.OpenDE refuses this library (answer 2).
BEGIN;

-- Quota items: 定额编号, 项目名称, 基价, 人工费, 材料费, 机械费, 主单位 (Val(dy) divides the quantity).
CREATE TABLE DEJZ (debh VARCHAR(10) NOT NULL COLLATE NOCASE PRIMARY KEY, xmmc VARCHAR(100) NOT NULL,
  jj DOUBLE NOT NULL DEFAULT 0, frg DOUBLE NOT NULL DEFAULT 0, fcl DOUBLE NOT NULL DEFAULT 0,
  fjx DOUBLE NOT NULL DEFAULT 0, dy VARCHAR(20) NOT NULL);
-- Labour, materials, machines: clid (new = max + 1), 名称, 单位, 单价, 引用定额 (a FuLuDE code), 四大材 0-4.
CREATE TABLE CLJZ (clid INTEGER PRIMARY KEY, xmname VARCHAR(60) NOT NULL COLLATE NOCASE,
  dy VARCHAR(20) NOT NULL COLLATE NOCASE, dj DOUBLE NOT NULL DEFAULT 0, deyy VARCHAR(10) COLLATE NOCASE,
  lx INTEGER NOT NULL DEFAULT 0);
-- Quantity of a resource per quota unit; type 0 人工, 1 材料, 2 机械; CLjj 0 计价, 1 未计价.
CREATE TABLE DATAJZ (auid INTEGER PRIMARY KEY, debh VARCHAR(10) NOT NULL COLLATE NOCASE,
  clID INTEGER NOT NULL, data DOUBLE NOT NULL DEFAULT 0, type INTEGER NOT NULL DEFAULT 1,
  CLjj INTEGER NOT NULL DEFAULT 0);
-- Chapters: one-letter Dir rows are sections; Start gives the code prefix (FL_GZLB 'Dir' characters).
CREATE TABLE DIRJZ (Dir VARCHAR(10) NOT NULL PRIMARY KEY, Name VARCHAR(60) NOT NULL, Start VARCHAR(10) NOT NULL);

-- Appendix (附录: mixes) set, same shapes.
CREATE TABLE FuLuDE (debh VARCHAR(10) NOT NULL COLLATE NOCASE PRIMARY KEY, xmmc VARCHAR(100) NOT NULL,
  jj DOUBLE NOT NULL DEFAULT 0, frg DOUBLE NOT NULL DEFAULT 0, fcl DOUBLE NOT NULL DEFAULT 0,
  fjx DOUBLE NOT NULL DEFAULT 0, dy VARCHAR(20) NOT NULL);
CREATE TABLE FuLuCL (clid INTEGER PRIMARY KEY, xmname VARCHAR(60) NOT NULL COLLATE NOCASE,
  dy VARCHAR(20) NOT NULL COLLATE NOCASE, dj DOUBLE NOT NULL DEFAULT 0, deyy VARCHAR(10) COLLATE NOCASE,
  lx INTEGER NOT NULL DEFAULT 0);
CREATE TABLE FuLuDATA (auid INTEGER PRIMARY KEY, debh VARCHAR(10) NOT NULL COLLATE NOCASE,
  clID INTEGER NOT NULL, data DOUBLE NOT NULL DEFAULT 0, type INTEGER NOT NULL DEFAULT 1,
  CLjj INTEGER NOT NULL DEFAULT 0);
CREATE TABLE FuLuDIR (Dir VARCHAR(10) NOT NULL PRIMARY KEY, Name VARCHAR(60) NOT NULL, Start VARCHAR(10) NOT NULL);

-- Sub: row 0 is the library's name (DataADO.DekName); the others are 临时设施 materials
-- "name,unit,price,quantity per 10000 of 临时设施费". Other: the library's own settings.
CREATE TABLE Sub (DekName VARCHAR(255));
CREATE TABLE Other (O_Name VARCHAR(50) NOT NULL COLLATE NOCASE PRIMARY KEY, O_Value VARCHAR(255));

-- Fee tables. FL_GZLB: 'Dir' = characters of a code naming its chapter; 地区类别 -> 人工费 factor.
CREATE TABLE FL_GZLB (xmmc VARCHAR(50) NOT NULL COLLATE NOCASE PRIMARY KEY, Data DOUBLE NOT NULL);
-- Fee names; their order is the number FL_Table_*.fl refers to. Type -1: FL_GCLB_*, -2: FL_QFJB_*.
CREATE TABLE FL_Name (id INTEGER PRIMARY KEY, Name VARCHAR(50) NOT NULL, Type VARCHAR(50) NOT NULL);
-- Rates (%) by 工程类型 & 工程类别; _ZJ for a 基价-based project (GCLX2 = 1), _RG for labour-based.
CREATE TABLE FL_GCLB_ZJ (GCLX VARCHAR(50) NOT NULL COLLATE NOCASE PRIMARY KEY, qtzjf1 DOUBLE NOT NULL,
  qtzjf2 DOUBLE NOT NULL, lsssf DOUBLE NOT NULL, xcglf DOUBLE NOT NULL, qgf DOUBLE NOT NULL,
  ydsgf DOUBLE NOT NULL, dwqyf DOUBLE NOT NULL);
CREATE TABLE FL_GCLB_RG (GCLX VARCHAR(50) NOT NULL COLLATE NOCASE PRIMARY KEY, qtzjf1 DOUBLE NOT NULL,
  qtzjf2 DOUBLE NOT NULL, lsssf DOUBLE NOT NULL, xcglf DOUBLE NOT NULL, qgf DOUBLE NOT NULL,
  ydsgf DOUBLE NOT NULL, dwqyf DOUBLE NOT NULL);
-- Rates (%) by 取费级别: 财务费用, 劳动保险费, 利润 for 利润级别 Ⅰ-Ⅲ.
CREATE TABLE FL_QFJB_ZJ (QFJB VARCHAR(20) NOT NULL COLLATE NOCASE PRIMARY KEY, cwf DOUBLE NOT NULL,
  ldbxf DOUBLE NOT NULL, jhlr1 DOUBLE NOT NULL, jhlr2 DOUBLE NOT NULL, jhlr3 DOUBLE NOT NULL);
CREATE TABLE FL_QFJB_RG (QFJB VARCHAR(20) NOT NULL COLLATE NOCASE PRIMARY KEY, cwf DOUBLE NOT NULL,
  ldbxf DOUBLE NOT NULL, jhlr1 DOUBLE NOT NULL, jhlr2 DOUBLE NOT NULL, jhlr3 DOUBLE NOT NULL);
-- Fee sheet, by position: 序号 (1..n in order), 费用名称, shown formula, rate (FL_Name number), formula.
CREATE TABLE FL_Table_ZJ (xh INTEGER PRIMARY KEY, fymc VARCHAR(50) NOT NULL, gs VARCHAR(100) NOT NULL,
  fl VARCHAR(20) NOT NULL DEFAULT '', gs1 VARCHAR(100) NOT NULL);
CREATE TABLE FL_Table_RG (xh INTEGER PRIMARY KEY, fymc VARCHAR(50) NOT NULL, gs VARCHAR(100) NOT NULL,
  fl VARCHAR(20) NOT NULL DEFAULT '', gs1 VARCHAR(100) NOT NULL);

INSERT INTO DEJZ VALUES ('1A0001','人工挖一般土方 一二类土', 600.00, 600.00,    0.00,  0.00,'100m3');
INSERT INTO DEJZ VALUES ('1A0002','人工回填土 夯填',         350.00, 300.00,    0.00, 50.00,'100m3');
INSERT INTO DEJZ VALUES ('1D0001','M5水泥砂浆砌砖基础',     1712.80, 360.00, 1333.30, 19.50,'10m3');

INSERT INTO CLJZ VALUES (1,'综合工日','工日',        30.00,NULL,0);
INSERT INTO CLJZ VALUES (2,'标准砖','千块',         200.00,NULL,0);
INSERT INTO CLJZ VALUES (3,'M5水泥砂浆','m3',       120.00,'FL0001',0);
INSERT INTO CLJZ VALUES (4,'水','m3',                 2.00,NULL,0);
INSERT INTO CLJZ VALUES (5,'电动打夯机','台班',      25.00,NULL,0);
INSERT INTO CLJZ VALUES (6,'灰浆搅拌机200L','台班',  50.00,NULL,0);

INSERT INTO DATAJZ VALUES (1,'1A0001',1,20.000,0,0);
INSERT INTO DATAJZ VALUES (2,'1A0002',1,10.000,0,0);
INSERT INTO DATAJZ VALUES (3,'1A0002',5, 2.000,2,0);
INSERT INTO DATAJZ VALUES (4,'1D0001',1,12.000,0,0);
INSERT INTO DATAJZ VALUES (5,'1D0001',2, 5.240,1,0);
INSERT INTO DATAJZ VALUES (6,'1D0001',3, 2.360,1,0);
INSERT INTO DATAJZ VALUES (7,'1D0001',4, 1.050,1,0);
INSERT INTO DATAJZ VALUES (8,'1D0001',6, 0.390,2,0);

INSERT INTO DIRJZ VALUES ('A', '土石方工程','1A0001');
INSERT INTO DIRJZ VALUES ('A1','人工土石方','1A0001');
INSERT INTO DIRJZ VALUES ('D', '砌筑工程',  '1D0001');

INSERT INTO FuLuDE VALUES ('FL0001','M5水泥砂浆',  120.00,0,120.00,0,'m3');
INSERT INTO FuLuDE VALUES ('FL0002','M7.5水泥砂浆',135.00,0,135.00,0,'m3');
INSERT INTO FuLuDE VALUES ('FL0003','M10水泥砂浆', 150.00,0,150.00,0,'m3');
INSERT INTO FuLuCL VALUES (1,'水泥32.5','t',300.00,NULL,4);
INSERT INTO FuLuCL VALUES (2,'中砂','m3',    40.00,NULL,0);
INSERT INTO FuLuCL VALUES (3,'水','m3',       2.00,NULL,0);
INSERT INTO FuLuDATA VALUES (1,'FL0001',1,0.240,1,0);
INSERT INTO FuLuDATA VALUES (2,'FL0001',2,1.150,1,0);
INSERT INTO FuLuDATA VALUES (3,'FL0001',3,1.000,1,0);
INSERT INTO FuLuDATA VALUES (4,'FL0002',1,0.290,1,0);
INSERT INTO FuLuDATA VALUES (5,'FL0002',2,1.150,1,0);
INSERT INTO FuLuDATA VALUES (6,'FL0002',3,1.000,1,0);
INSERT INTO FuLuDATA VALUES (7,'FL0003',1,0.340,1,0);
INSERT INTO FuLuDATA VALUES (8,'FL0003',2,1.150,1,0);
INSERT INTO FuLuDATA VALUES (9,'FL0003',3,1.000,1,0);
INSERT INTO FuLuDIR VALUES ('F','砂浆配合比','FL0001');

INSERT INTO Sub VALUES ('sample');
INSERT INTO Sub VALUES ('临时设施摊销钢材,t,3000.00,0.50');
INSERT INTO Sub VALUES ('临时设施摊销杉原木,m3,800.00,0.80');
INSERT INTO Sub VALUES ('临时设施摊销水泥,t,300.00,1.20');
INSERT INTO Other VALUES ('Number',NULL);

INSERT INTO FL_GZLB VALUES ('Dir',2);
INSERT INTO FL_GZLB VALUES ('五类',1.00);
INSERT INTO FL_GZLB VALUES ('六类',1.05);
INSERT INTO FL_GZLB VALUES ('七类',1.10);

INSERT INTO FL_Name VALUES (1,'人工费调整','`dqlb`');
INSERT INTO FL_Name VALUES (2,'其它直接费','-1');
INSERT INTO FL_Name VALUES (3,'临时设施费','-1');
INSERT INTO FL_Name VALUES (4,'企业管理费','-1');
INSERT INTO FL_Name VALUES (5,'利润','-2');

INSERT INTO FL_GCLB_ZJ VALUES ('建筑工程一类',4.00,3.20,2.50,5.00,8.00,0,0);
INSERT INTO FL_GCLB_ZJ VALUES ('建筑工程二类',3.50,2.80,2.20,4.50,7.00,0,0);
INSERT INTO FL_GCLB_ZJ VALUES ('建筑工程三类',3.00,2.40,2.00,4.00,6.00,0,0);
INSERT INTO FL_GCLB_RG VALUES ('装饰工程一类',12.00,10.00,8.00,15.00,30.00,0,0);
INSERT INTO FL_GCLB_RG VALUES ('装饰工程二类',11.00, 9.00,7.00,14.00,27.00,0,0);
INSERT INTO FL_GCLB_RG VALUES ('装饰工程三类',10.00, 8.00,6.00,13.00,24.00,0,0);
INSERT INTO FL_QFJB_ZJ VALUES ('一级取费',0.50,1.50,7.00,6.00,5.00);
INSERT INTO FL_QFJB_ZJ VALUES ('二级取费',0.45,1.30,6.00,5.00,4.00);
INSERT INTO FL_QFJB_ZJ VALUES ('三级取费',0.40,1.10,5.00,4.00,3.00);
INSERT INTO FL_QFJB_RG VALUES ('一级取费',2.00,6.00,30.00,25.00,20.00);
INSERT INTO FL_QFJB_RG VALUES ('二级取费',1.80,5.50,27.00,22.00,18.00);
INSERT INTO FL_QFJB_RG VALUES ('三级取费',1.60,5.00,24.00,20.00,16.00);

INSERT INTO FL_Table_ZJ VALUES (1,'直接费',    '总基价',       '', '总基价');
INSERT INTO FL_Table_ZJ VALUES (2,'其它直接费','总基价×费率',  '2','总基价*费率');
INSERT INTO FL_Table_ZJ VALUES (3,'临时设施费','总基价×费率',  '3','总基价*费率');
INSERT INTO FL_Table_ZJ VALUES (4,'利润',      '(1+2+3)×费率', '5','(1+2+3)*费率');
INSERT INTO FL_Table_ZJ VALUES (5,'工程造价',  '1+2+3+4',      '', '1+2+3+4');
INSERT INTO FL_Table_RG VALUES (1,'直接费',    '总基价',       '', '总基价');
INSERT INTO FL_Table_RG VALUES (2,'人工费调整','总人工费×费率','1','总人工费*费率');
INSERT INTO FL_Table_RG VALUES (3,'企业管理费','总人工费×费率','4','总人工费*费率');
INSERT INTO FL_Table_RG VALUES (4,'利润',      '总人工费×费率','5','总人工费*费率');
INSERT INTO FL_Table_RG VALUES (5,'工程造价',  '1+2+3+4',      '', '1+2+3+4');

COMMIT;
