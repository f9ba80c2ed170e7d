-- Sample database for the Jet 4.0 stand-in (OleDb.vb): the five tables with just the columns that
-- Form2 and Form3 read, and a few rows. Make it with: sqlite3 sample.mdb < stubs/sample.sql
-- Drug 1149019F1020 is given to three patients in 2026/04 and to one in 2026/05.
CREATE TABLE PATMAS (patcod INTEGER, pattel TEXT, patad1 TEXT, patad2 TEXT);
CREATE TABLE RPPSTMHIST (stmcode INTEGER, patcod INTEGER, stmday TEXT, patknj TEXT, patank TEXT);
CREATE TABLE RPPSTMBYOIN (paycode INTEGER, r_stmcode INTEGER, b_patcod INTEGER, outdate TEXT, medname TEXT, docname TEXT);
CREATE TABLE RPPSTMINFO (infocode INTEGER, r_paycode INTEGER, takemode TEXT, taketimes TEXT, taketime TEXT, days INTEGER);
CREATE TABLE RPPSTMPHY (r_infocode INTEGER, knpplus TEXT, yakname TEXT, heft REAL, yakunit TEXT);

INSERT INTO PATMAS VALUES (1, '03-0000-0001', '東京都千代田区一番町1-1', 'さくらハイツ101');
INSERT INTO PATMAS VALUES (2, '03-0000-0002', '東京都港区二番町2-2', NULL);
INSERT INTO PATMAS VALUES (3, '03-0000-0003', '東京都新宿区三番町3-3', '');
INSERT INTO PATMAS VALUES (4, '03-0000-0004', '東京都渋谷区四番町4-4', '');

INSERT INTO RPPSTMHIST VALUES (11, 3, '2026/04/20', '山本 一郎', 'ﾔﾏﾓﾄ ｲﾁﾛｳ');
INSERT INTO RPPSTMHIST VALUES (12, 1, '2026/04/03', '山田 太郎', 'ﾔﾏﾀﾞ ﾀﾛｳ');
INSERT INTO RPPSTMHIST VALUES (13, 2, '2026/04/10', '佐藤 花子', 'ｻﾄｳ ﾊﾅｺ');
INSERT INTO RPPSTMHIST VALUES (14, 4, '2026/05/12', '鈴木 次郎', 'ｽｽﾞｷ ｼﾞﾛｳ');

INSERT INTO RPPSTMBYOIN VALUES (101, 11, 3, '2026/04/19', '中央病院', '田中 医師');
INSERT INTO RPPSTMBYOIN VALUES (102, 12, 1, '2026/04/02', 'さくら内科', '佐々木 医師');
INSERT INTO RPPSTMBYOIN VALUES (103, 13, 2, '2026/04/09', '中央病院', '田中 医師');
INSERT INTO RPPSTMBYOIN VALUES (104, 14, 4, '2026/05/11', 'さくら内科', '佐々木 医師');

INSERT INTO RPPSTMINFO VALUES (1001, 101, '内服', '1日 3回', '毎食後', 7);
INSERT INTO RPPSTMINFO VALUES (1002, 101, '外用', '1日 2回', '朝・夕', 1);
INSERT INTO RPPSTMINFO VALUES (1003, 102, '屯服', '', '疼痛時', 10);
INSERT INTO RPPSTMINFO VALUES (1004, 102, '注射薬', '1日 1回', '朝食前', 1);
INSERT INTO RPPSTMINFO VALUES (1005, 102, '吸入', '1日 2回', '朝・夕', 1);
INSERT INTO RPPSTMINFO VALUES (1006, 103, '一包化薬', '1日 2回', '朝夕食後', 14);
INSERT INTO RPPSTMINFO VALUES (1007, 104, '内服', '1日 3回', '毎食後', 5);

INSERT INTO RPPSTMPHY VALUES (1001, '1149019F1020', 'ロキソプロフェン錠60mg', 3, '錠');
INSERT INTO RPPSTMPHY VALUES (1001, '2329021F1021', 'レバミピド錠100mg', 3, '錠');
INSERT INTO RPPSTMPHY VALUES (1002, '2649843S1020', 'ケトプロフェンテープ20mg', 14, '枚');
INSERT INTO RPPSTMPHY VALUES (1003, '1149019F1020', 'ロキソプロフェン錠60mg', 1, '錠');
INSERT INTO RPPSTMPHY VALUES (1004, '2492413G1020', 'インスリン注', 10, '単位');
INSERT INTO RPPSTMPHY VALUES (1005, '2290700G1020', 'サルブタモール吸入液', 0.5, 'mL');
INSERT INTO RPPSTMPHY VALUES (1006, '1149019F1020', 'ロキソプロフェン錠60mg', 2, '錠');
INSERT INTO RPPSTMPHY VALUES (1006, '2344009X1020', '酸化マグネシウム原末', 1.5, 'g');
INSERT INTO RPPSTMPHY VALUES (1007, '1149019F1020', 'ロキソプロフェン錠60mg', 3, '錠');
