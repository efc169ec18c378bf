-- Sample rows for the database stand-in: what the program needs to start and what each job can be
-- tried with. Company 1, store 1, terminal 1, staff 1, as in stubs/clsCommDB/INI/共通設定.xml.
-- Loaded by stubs/db/start.sh after db/schema.sql (sql_mode 'ORACLE,STRICT_ALL_TABLES').

-- System row. SIRLOCK = last day of last month, so the unlock window (lock + 1 day .. end of that
-- month, modH0322MH.vb) is this month; a date of last month is refused.
INSERT INTO SYSTM (KAISYA, NM, SIRLOCK, HASU, SIDENGYO)
VALUES (1, 'サンプル商事', DATE_FORMAT(LAST_DAY(CURDATE() - INTERVAL 1 MONTH), '%Y%m%d') + 0, 0, 100);

-- Settings read at start (main 999, modH0322MH.vb). 48 VALUE1 must print as two digits.
-- The others hold their default 0; 183 is left out on purpose (found at all = department name first).
INSERT INTO SNAME (KAISYA, MAIN, SUB, NM, VALUE1, VALUE2) VALUES
 (1, 999,  23, '合計非表示',           0, 0),
 (1, 999,  34, '数量小数桁',           0, 0),
 (1, 999,  40, '商品店舗ロック',       0, 0),
 (1, 999,  48, 'ＪＡＮ先頭２桁',      20, 0),
 (1, 999,  49, 'カラー名キー',         0, 0),
 (1, 999,  50, 'サイズ名キー',         0, 0),
 (1, 999,  94, 'ＪＡＮ作成フラグ',     0, 0),
 (1, 999, 168, '伝票日付を納品日に',   0, 0),
 (1, 999, 170, 'メーカー０の扱い',     0, 0),
 (1, 999, 171, 'ＪＡＮ作成タイプ',     0, 0),
 (1, 999, 179, 'ロック日付許可',       0, 0),
 (1, 999, 185, '日付チェック月数',     0, 0),
 (1, 999, 212, '原価小数桁',           0, 0),
 (1, 999, 276, 'タブ順',               0, 0),
 (1, 999, 301, '売価差額チェック',     0, 0);

-- Lists: 3 season, 6 size, 8 colour, 98 tag comment.
INSERT INTO SNAME (KAISYA, MAIN, SUB, NM) VALUES
 (1,  3, 1, '春'), (1,  3, 2, '夏'), (1,  3, 3, '秋'), (1,  3, 4, '冬'),
 (1,  6, 1, 'Ｓ'), (1,  6, 2, 'Ｍ'), (1,  6, 3, 'Ｌ'),
 (1,  8, 1, 'ホワイト'), (1,  8, 2, 'ブラック'), (1,  8, 3, 'レッド'),
 (1, 98, 1, 'セール'), (1, 98, 2, '新商品');

-- Staff: 1 without password (the settings' staff), 2 with password 1234.
INSERT INTO TANTO (KAISYA, CD, NM, PASSWORD, LEVEL) VALUES
 (1, 1, '山田 太郎', 0, 9),
 (1, 2, '佐藤 花子', 1234, 5);

INSERT INTO TENPO (KAISYA, CD, NM) VALUES
 (1, 1, '本店'),
 (1, 2, '駅前店');

-- Suppliers: 100 ordinary, 200 tax-inclusive (SOUGAKU 1), 300 with separate tax (TAXKUBN 1).
INSERT INTO SIIRE (KAISYA, CD, NM, SOUGAKU, TAXKUBN, TAXCOMP) VALUES
 (1, 100, '東京衣料', 0, 0, 0),
 (1, 200, '大阪繊維', 1, 0, 0),
 (1, 300, '名古屋商会', 0, 1, 0);

-- Departments: tax classes 0, 1, 2 and a consignment one (IKUBN 1).
INSERT INTO BUMON (KAISYA, CD, NM, SIRTAX, IKUBN) VALUES
 (1, 5, '婦人衣料', 0, 0),
 (1, 6, '食品', 1, 0),
 (1, 7, '非課税品', 2, 0),
 (1, 8, '委託衣料', 0, 1);

INSERT INTO MAKER (KAISYA, CD, NM) VALUES
 (1, 10, 'サンプルメーカー'),
 (1, 20, 'テストブランド');

-- Products of store 1. Article TS-100 has three products, PT-200 one; GS-1 is a set (SETKUB 1)
-- of two TS-100 white M and one PT-200; TEA-1 takes its tax class from its department (SIRTAX 9);
-- IT-1 is a consignment product.
INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, MAKER, HINBAN, BUMON, SIIRE, COLOR, SSIZE, COLONO, SIZENO,
                   KISETU, SETKUB, ITAK, SIRTAX, DKIN, DKINS, UKIN, UKINS, SDKIN, SDKINS, TEIKA, SETDATE) VALUES
 (1, 1, 4901234567894, 'Ｔシャツ 白 Ｍ',   10, 'TS-100', 5, 100, 'ホワイト', 'Ｍ', 1, 2, 2, 0, 0, 0, 1000, 1100, 2000, 2200, 1000, 1100, 2000, 20240101),
 (1, 1, 4901234567900, 'Ｔシャツ 白 Ｓ',   10, 'TS-100', 5, 100, 'ホワイト', 'Ｓ', 1, 1, 2, 0, 0, 0, 1000, 1100, 2000, 2200, 1000, 1100, 2000, 20240102),
 (1, 1, 4901234567917, 'Ｔシャツ 黒 Ｍ',   10, 'TS-100', 5, 100, 'ブラック', 'Ｍ', 2, 2, 2, 0, 0, 0,  900,  990, 1800, 1980,  900,  990, 1800, 20240103),
 (1, 1, 4901234567924, 'パンツ 紺 Ｌ',     10, 'PT-200', 5, 100, NULL, 'Ｌ', 0, 3, 3, 0, 0, 0, 3000, 3300, 6000, 6600, 3000, 3300, 6000, 20240104),
 (1, 1, 4901234567931, 'ギフトセット',     10, 'GS-1',   5, 100, NULL, NULL, 0, 0, 0, 1, 0, 0, 5000, 5500, 10000, 11000, 5000, 5500, 10000, 20240105),
 (1, 1, 4901234567948, '緑茶 ５００ｍｌ',   20, 'TEA-1',  6, 100, NULL, NULL, 0, 0, 0, 0, 0, 9,  100,  108,  150,  162,  100,  108,  150, 20240106),
 (1, 1, 4901234567955, '委託ブラウス',     20, 'IT-1',   8, 100, NULL, NULL, 0, 0, 1, 0, 1, 0, 2000, 2200, 4000, 4400, 2000, 2200, 4000, 20240107);

INSERT INTO SETMF (KAISYA, TENPO, CD, GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS) VALUES
 (1, 1, 4901234567931, 1, 4901234567894, 2, 1000, 1100, 2000, 2200),
 (1, 1, 4901234567931, 2, 4901234567924, 1, 3000, 3300, 6000, 6600);

INSERT INTO HINBAN (KAISYA, MAKER, HINBAN) VALUES
 (1, 10, 'TS-100'), (1, 10, 'PT-200'), (1, 10, 'GS-1'), (1, 20, 'TEA-1'), (1, 20, 'IT-1');

-- Consumption tax: 8% until 2019-09-30, 10% from 2019-10-01.
INSERT INTO TAXMF (KAISYA, SDATE, TAXRITU) VALUES
 (1, 0, 8),
 (1, 20191001, 10);

-- Order slip 5001 (store 1, supplier 100, division 1): line 1 not received (10 left), line 2 partly
-- received (3 left), line 3 fully received (greyed).
INSERT INTO HACYM (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DENP, GYO, TANTO, MAKER, BUMON, JAN, KOSU,
                   SDKIN, SDKINS, UKIN, UKINS, HINBAN, COLOR, SSIZE, COLONO, SIZENO, KISETU,
                   MEMO1, SIDATE, SIKOSU, SIDENP, SIENDDATE) VALUES
 (1, 20240401, 1, 1, 100, 5001, 1, 1, 10, 5, 4901234567894, 10, 1000, 1100, 2000, 2200, 'TS-100', 'ホワイト', 'Ｍ', 1, 2, 2, '春物 入荷分', 0, 0, 0, 0),
 (1, 20240401, 1, 1, 100, 5001, 2, 1, 10, 5, 4901234567917,  5,  900,  990, 1800, 1980, 'TS-100', 'ブラック', 'Ｍ', 2, 2, 2, NULL, 20240410, 2, 9001, 0),
 (1, 20240401, 1, 1, 100, 5001, 3, 1, 10, 5, 4901234567924,  3, 3000, 3300, 6000, 6600, 'PT-200', NULL, 'Ｌ', 0, 3, 3, NULL, 20240410, 3, 9001, 20240410);
