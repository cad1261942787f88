-- Database Sw of the results system: the tables and columns that this program reads and writes.
-- Dates and times are kept as text, as the program parses them (始期間 / 終期間, 日付 / 時間).
CREATE TABLE 大会設定 (
    大会番号 INTEGER NOT NULL PRIMARY KEY,
    大会名１ NVARCHAR(100) NOT NULL DEFAULT '',
    大会名２ NVARCHAR(100) NOT NULL DEFAULT '',
    開催地 NVARCHAR(100) NOT NULL DEFAULT '',
    始期間 NVARCHAR(10) NOT NULL,
    終期間 NVARCHAR(10) NOT NULL,
    プール INTEGER NOT NULL DEFAULT 1,
    ゼロコース使用 INTEGER NOT NULL DEFAULT 0,
    使用水路予選 INTEGER NOT NULL DEFAULT 8,
    使用水路準決勝 INTEGER NOT NULL DEFAULT 8,
    使用水路決勝 INTEGER NOT NULL DEFAULT 8,
    使用水路タイム決勝 INTEGER NOT NULL DEFAULT 8
);
CREATE TABLE クラス (
    大会番号 INTEGER NOT NULL,
    クラス番号 INTEGER NOT NULL,
    クラス名称 NVARCHAR(20) NOT NULL DEFAULT '',
    PRIMARY KEY (大会番号, クラス番号)
);
CREATE TABLE 選手 (
    大会番号 INTEGER NOT NULL,
    選手番号 INTEGER NOT NULL,
    氏名 NVARCHAR(20) NOT NULL DEFAULT '',
    氏名カナ NVARCHAR(40) NOT NULL DEFAULT '',
    性別コード INTEGER NOT NULL DEFAULT 0,
    登録団体 NVARCHAR(10) NOT NULL DEFAULT '',
    所属名称１ NVARCHAR(40) NOT NULL DEFAULT '',
    学校コード NVARCHAR(2) NOT NULL DEFAULT '',
    PRIMARY KEY (大会番号, 選手番号)
);
CREATE TABLE プログラム (
    大会番号 INTEGER NOT NULL,
    競技番号 INTEGER NOT NULL,
    表示用競技番号 INTEGER NOT NULL,
    種目コード INTEGER NOT NULL,
    距離コード INTEGER NOT NULL,
    性別コード INTEGER NOT NULL DEFAULT 0,
    クラス番号 INTEGER NOT NULL DEFAULT 0,
    予決コード INTEGER NOT NULL DEFAULT 3,
    日付 NVARCHAR(10) NOT NULL DEFAULT '',
    時間 NVARCHAR(5) NOT NULL DEFAULT '',
    PRIMARY KEY (大会番号, 競技番号)
);
CREATE TABLE リレーチーム (
    大会番号 INTEGER NOT NULL,
    チーム番号 INTEGER NOT NULL,
    チーム名 NVARCHAR(40) NOT NULL DEFAULT '',
    登録団体 NVARCHAR(10) NOT NULL DEFAULT '',
    学校コード INTEGER NOT NULL DEFAULT 5,
    PRIMARY KEY (大会番号, チーム番号)
);
-- 記録.選手番号 holds the relay team's チーム番号; 水路 50 and above are reserves.
CREATE TABLE 記録 (
    大会番号 INTEGER NOT NULL,
    競技番号 INTEGER NOT NULL,
    組 INTEGER NOT NULL,
    水路 INTEGER NOT NULL,
    選手番号 INTEGER NOT NULL DEFAULT 0,
    第１泳者 INTEGER,
    第２泳者 INTEGER,
    第３泳者 INTEGER,
    第４泳者 INTEGER,
    事由入力ステータス INTEGER NOT NULL DEFAULT 0,
    棄権印刷マーク NVARCHAR(10) NOT NULL DEFAULT '',
    棄権電光マーク NVARCHAR(10) NOT NULL DEFAULT '',
    事由表示 INTEGER NOT NULL DEFAULT 0,
    オープン INTEGER NOT NULL DEFAULT 0,
    PRIMARY KEY (大会番号, 競技番号, 組, 水路)
);
