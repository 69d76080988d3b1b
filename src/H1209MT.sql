-- H1209MT のデータベース（PostgreSQL）：メーカ・担当者・メッセージ
CREATE TABLE IF NOT EXISTS maker (
    kaisya integer NOT NULL,
    cd integer NOT NULL,
    nm varchar(30) NOT NULL DEFAULT '',
    kana varchar(20) NOT NULL DEFAULT '',
    oyacd integer NOT NULL DEFAULT 0,
    tanto bigint NOT NULL DEFAULT 0,
    tnmtno integer NOT NULL DEFAULT 0,
    pgmid varchar(10) NOT NULL DEFAULT '',
    upd timestamp NOT NULL DEFAULT now(),
    PRIMARY KEY (kaisya, cd)
);
CREATE TABLE IF NOT EXISTS tanto (
    kaisya integer NOT NULL,
    cd bigint NOT NULL,
    nm varchar(30) NOT NULL,
    level integer NOT NULL DEFAULT 0,
    password integer NOT NULL DEFAULT 0,
    PRIMARY KEY (kaisya, cd)
);
CREATE TABLE IF NOT EXISTS message (
    no1 integer NOT NULL,
    no2 integer NOT NULL,
    msg varchar(200) NOT NULL,
    PRIMARY KEY (no1, no2)
);
INSERT INTO tanto VALUES (1, 1, '管理者', 1, 0), (1, 2, '山田', 5, 1234) ON CONFLICT DO NOTHING;
INSERT INTO message VALUES (90, 90, '画面定義ファイルが読めません。') ON CONFLICT DO NOTHING;
