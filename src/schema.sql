-- 受注検索ダイアログが読むテーブル
CREATE TABLE D_09_受注 (
    会社CD int NOT NULL,
    受注年度 int NOT NULL,
    受注NO int NOT NULL,
    受注日付 int NOT NULL,              -- yyyyMMdd
    得意先名 nvarchar(60) NULL,
    得意先KANA nvarchar(60) NULL,
    担当者CD1 int NULL,
    受注税込合計 money NULL,
    削除済FLG int NULL,
    CONSTRAINT PK_D_09_受注 PRIMARY KEY (会社CD, 受注年度, 受注NO)
);
CREATE TABLE M_09_担当者 (
    会社CD int NOT NULL,
    担当者CD int NOT NULL,
    担当者名 nvarchar(40) NULL,
    有効FLG int NULL,
    削除済FLG int NULL,
    CONSTRAINT PK_M_09_担当者 PRIMARY KEY (会社CD, 担当者CD)
);
