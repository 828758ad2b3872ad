-- EturanKanri のテーブル（psql -f src/schema.sql）
CREATE TABLE 選挙人台帳 (
    登録日 date NOT NULL
);

CREATE TABLE ユーザーマスタ (
    ユーザーID varchar(30) PRIMARY KEY,
    パスワード varchar(30) NOT NULL,
    ユーザー区分 varchar(2) NOT NULL
);

CREATE TABLE 異動事由マスタ (
    管理区分 varchar(2) NOT NULL,
    キー１ varchar(10) NOT NULL,
    キー２ varchar(10) NOT NULL,
    キー３ varchar(10) NOT NULL,
    翻訳１ varchar(60) NOT NULL,
    表示優先順位 integer NOT NULL,
    PRIMARY KEY (管理区分, キー１, キー２, キー３)
);

CREATE TABLE 項目名マスタ (
    管理区分 varchar(2) NOT NULL,
    キー１ varchar(10) NOT NULL,
    キー２ varchar(10) NOT NULL,
    キー３ varchar(10) NOT NULL,
    翻訳１ varchar(60) NOT NULL,
    翻訳２ varchar(60) NOT NULL,
    翻訳３ varchar(60) NOT NULL,
    PRIMARY KEY (管理区分, キー１, キー２, キー３)
);
