-- Seed database of the Visual Basic program (HealthCare.hbk): its three tables at the current
-- schema (with the V1.0.2 and V2.0.0 columns), no rows. Read by stubs/ADODB (SQLite stands for
-- Jet): DATETIME holds dates as text 'yyyy-MM-dd HH:mm:ss', BOOLEAN holds 1/0.
CREATE TABLE ユーザ情報 (
    Insdkey INTEGER,
    ログインID TEXT COLLATE NOCASE,
    パスワード TEXT COLLATE NOCASE,
    氏名 TEXT COLLATE NOCASE,
    生年月日 DATETIME,
    性別 INTEGER DEFAULT 0,
    メモ TEXT COLLATE NOCASE,
    敬称 INTEGER DEFAULT 0,
    目標達成 INTEGER DEFAULT 0,
    体重表示 BOOLEAN DEFAULT 0,
    メッセージ BOOLEAN DEFAULT 0
);

CREATE TABLE 基本情報 (
    Insdkey INTEGER,
    身長 DOUBLE DEFAULT 0,
    メモ TEXT COLLATE NOCASE,
    目標体重 DOUBLE DEFAULT 0,
    標準体重計算方法 INTEGER DEFAULT 0,
    目標設定 INTEGER DEFAULT 0,
    現状維持 DOUBLE DEFAULT 0,
    現状体重 DOUBLE DEFAULT 0,
    目標体脂肪率 DOUBLE DEFAULT 0,
    一言日付 DATETIME,
    一言ID INTEGER DEFAULT 0,
    期間設定 INTEGER DEFAULT 0,
    期間日付 DATETIME,
    期間開始日付 DATETIME,
    途中経過報告日付 DATETIME,
    開始値 DOUBLE DEFAULT 0
);

CREATE TABLE 履歴テーブル (
    Insdkey INTEGER,
    測定日 DATETIME,
    年 INTEGER,
    月 INTEGER,
    日 INTEGER,
    年月 TEXT COLLATE NOCASE,
    身長 DOUBLE DEFAULT 0,
    体重 DOUBLE DEFAULT 0,
    BMI DOUBLE DEFAULT 0,
    標準体重 DOUBLE DEFAULT 0,
    目標体重 DOUBLE DEFAULT 0,
    年齢 INTEGER DEFAULT 0,
    標準体重計算方法 INTEGER DEFAULT 0,
    体脂肪率 DOUBLE DEFAULT 0,
    体脂肪量 DOUBLE DEFAULT 0,
    判定 TEXT COLLATE NOCASE,
    肥満度 TEXT COLLATE NOCASE,
    メモ TEXT COLLATE NOCASE
);
