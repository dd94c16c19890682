-- Tables of db\C1SimDB.mdb that this program reads and writes.
CREATE TABLE 共通定義マスタ (沿線オートNo INTEGER NOT NULL);
INSERT INTO 共通定義マスタ (沿線オートNo) VALUES (0);
CREATE TABLE 沿線マスタ (沿線番号 INTEGER PRIMARY KEY, 沿線名 TEXT, レインズ沿線番号 TEXT, 表示名 TEXT, 表示順位 INTEGER, オートNo INTEGER);
CREATE TABLE 駅名マスタ (沿線番号 INTEGER, 駅番号 INTEGER, 駅名 TEXT, レインズ駅番号 TEXT, HP表示 BOOLEAN, HP表示J BOOLEAN, 表示順位 INTEGER, 表示名 TEXT, 動的表示 BOOLEAN, 動的表示J BOOLEAN, PRIMARY KEY (沿線番号, 駅番号));
CREATE TABLE 郵便番号 (郵便番号 TEXT, 住所 TEXT);
CREATE TABLE T_取扱物件 (物件番号 INTEGER PRIMARY KEY);
CREATE TABLE T_不要物件 (物件番号 INTEGER PRIMARY KEY);
