-- MT0908 売掛問合せ: the tables the suite's classes read (PostgreSQL behind the Oracle stand-in).
-- Loaded by stubs/db-setup.sh; it drops and rebuilds everything, so a second load is harmless.

DROP TABLE IF EXISTS systm, sname, tenpo, siire, tanto, bumon, kmf, msg, urtzm, urdenm;
DROP SEQUENCE IF EXISTS print_seq_999;

-- システムマスタ
CREATE TABLE systm (
    kaisya  integer PRIMARY KEY,         -- 会社
    hajime  integer NOT NULL DEFAULT 4,  -- 期首月
    sime    integer NOT NULL DEFAULT 99  -- 締日
);

-- 名称マスタ
CREATE TABLE sname (
    kaisya  integer NOT NULL,
    main    integer NOT NULL,
    sub     bigint  NOT NULL,
    name    varchar(40) NOT NULL DEFAULT '',
    value1  numeric(13,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (kaisya, main, sub)
);

-- 店舗・仕入先・担当者・部門マスタ
CREATE TABLE tenpo (kaisya integer NOT NULL, cd integer NOT NULL, name varchar(40) NOT NULL DEFAULT '', PRIMARY KEY (kaisya, cd));
CREATE TABLE siire (kaisya integer NOT NULL, cd integer NOT NULL, name varchar(40) NOT NULL DEFAULT '', PRIMARY KEY (kaisya, cd));
CREATE TABLE tanto (kaisya integer NOT NULL, cd integer NOT NULL, name varchar(40) NOT NULL DEFAULT '', PRIMARY KEY (kaisya, cd));
CREATE TABLE bumon (kaisya integer NOT NULL, cd integer NOT NULL, name varchar(40) NOT NULL DEFAULT '', PRIMARY KEY (kaisya, cd));

-- 顧客マスタ (cd: マスタCD, ccd: 入力する得意先コード)
CREATE TABLE kmf (
    kaisya  integer NOT NULL,
    cd      bigint  NOT NULL,
    ccd     bigint  NOT NULL,
    name    varchar(40) NOT NULL DEFAULT '',
    zipcd   varchar(10) NOT NULL DEFAULT '',
    addr1   varchar(60) NOT NULL DEFAULT '',
    addr2   varchar(60) NOT NULL DEFAULT '',
    sime1   integer NOT NULL DEFAULT 0,
    sime2   integer NOT NULL DEFAULT 0,
    sime3   integer NOT NULL DEFAULT 0,
    sime4   integer NOT NULL DEFAULT 0,
    kakflg  integer NOT NULL DEFAULT 0,  -- 1: 掛停止
    uoyacd  bigint  NOT NULL DEFAULT 0,  -- 親口座
    PRIMARY KEY (kaisya, cd)
);

-- メッセージマスタ
CREATE TABLE msg (msgno integer PRIMARY KEY, msg varchar(100) NOT NULL);

-- 売掛明細 (kubn 1:掛売上 2:掛返品 30:レジ; dkubn 明細区分: 掛売上・掛返品は区分と同じ, レジは30～39, 0は集計外; 返品はマイナス金額)
CREATE TABLE urtzm (
    kaisya  integer NOT NULL,
    kyaku   bigint  NOT NULL,
    sdate   integer NOT NULL,
    tenpo   integer NOT NULL,
    regno   integer NOT NULL DEFAULT 0,
    denp    integer NOT NULL,
    kubn    integer NOT NULL,
    dkubn   integer NOT NULL DEFAULT 0,
    uri     numeric(13) NOT NULL DEFAULT 0,
    henpin  numeric(13) NOT NULL DEFAULT 0,
    nyukin  numeric(13) NOT NULL DEFAULT 0,
    biko    varchar(40) NOT NULL DEFAULT ''
);
CREATE INDEX urtzm_idx_1 ON urtzm (kaisya, kyaku, sdate);

-- 伝票明細
CREATE TABLE urdenm (
    kaisya  integer NOT NULL,
    sdate   integer NOT NULL,
    tenpo   integer NOT NULL,
    regno   integer NOT NULL DEFAULT 0,
    denp    integer NOT NULL,
    kubn    integer NOT NULL,
    gyo     integer NOT NULL,
    stime   integer NOT NULL DEFAULT 0,   -- hhmmss
    tanto   integer NOT NULL DEFAULT 0,
    syocd   bigint  NOT NULL DEFAULT 0,
    siire   integer NOT NULL DEFAULT 0,
    bumon   integer NOT NULL DEFAULT 0,
    name    varchar(40) NOT NULL DEFAULT '',
    suryo   numeric(9,2) NOT NULL DEFAULT 0,
    tanka   numeric(11,2) NOT NULL DEFAULT 0,
    nebiki  numeric(11) NOT NULL DEFAULT 0,
    kingaku numeric(13) NOT NULL DEFAULT 0,
    PRIMARY KEY (kaisya, sdate, tenpo, regno, denp, kubn, gyo)
);

-- 文書管理連番
CREATE SEQUENCE print_seq_999;

-- 固定行
INSERT INTO systm VALUES (1, 4, 99);

INSERT INTO sname (kaisya, main, sub, name, value1) VALUES
 (1, 999, 234, '店舗固定', 0),
 (1, 2, 30, '現金入金', 0), (1, 2, 31, '振込入金', 0), (1, 2, 32, '小切手入金', 0),
 (1, 2, 33, '手形入金', 0), (1, 2, 34, '相殺', 0), (1, 2, 35, '値引', 0),
 (1, 2, 36, '調整', 0), (1, 2, 37, '振込手数料', 0), (1, 2, 38, '前受金', 0), (1, 2, 39, 'その他入金', 0);

INSERT INTO msg VALUES
 (15, 'エラーが発生しました。条件を確認してください。'),
 (17, '入力エラーがあります。確認してください。'),
 (20, 'ファイルに書き込めませんでした。'),
 (21, 'ファイルの保存を中止しました。'),
 (22, 'ファイル名が違います。拡張子はＣＳＶです。'),
 (23, 'ファイル名が違います。拡張子はＰＤＦです。'),
 (24, '印字中です。しばらくお待ちください。'),
 (25, '印字しました。'),
 (26, 'ＣＳＶ書出しを行います。'),
 (27, 'ＣＳＶ書出しが終了しました。'),
 (29, 'ＰＤＦ書出しを行います。'),
 (37, 'データ抽出中です。しばらくお待ちください。'),
 (60, 'を入力してください。'),
 (71, 'その締日がありません。'),
 (72, '掛売停止中の得意先です。'),
 (73, 'の子口座です。親口座で問合せてください。'),
 (86, 'マスターに登録されていません。'),
 (90, '画面定義ファイルが読めません。'),
 (122, '入力された得意先は');

-- 試用データ
INSERT INTO tenpo VALUES (1, 1, '本店'), (1, 2, '駅前店'), (1, 3, '港店');
INSERT INTO siire VALUES (1, 100, '東京食品'), (1, 200, '大阪物産');
INSERT INTO tanto VALUES (1, 1, '山田'), (1, 2, '佐藤');
INSERT INTO bumon VALUES (1, 10, '食品'), (1, 20, '雑貨');
INSERT INTO kmf (kaisya, cd, ccd, name, zipcd, addr1, addr2, sime1, sime2) VALUES
 (1, 1001, 1001, '山本商店', '100-0001', '東京都千代田区1-1', '山本ビル1F', 20, 0),
 (1, 1002, 1002, '川口商事', '200-0002', '神奈川県横浜市2-2', '', 10, 25);
INSERT INTO urtzm (kaisya, kyaku, sdate, tenpo, regno, denp, kubn, dkubn, uri, henpin, nyukin, biko) VALUES
 (1, 1001, 20261115, 1, 1, 101, 1, 1, 12000, 0, 0, ''),
 (1, 1001, 20261125, 1, 1, 102, 1, 1, 8000, 0, 0, ''),
 (1, 1001, 20261203, 2, 2, 201, 2, 2, 0, -1500, 0, '破損'),
 (1, 1001, 20261210, 1, 1, 103, 30, 30, 0, 0, 10000, '');
INSERT INTO urdenm (kaisya, sdate, tenpo, regno, denp, kubn, gyo, stime, tanto, syocd, siire, bumon, name, suryo, tanka, nebiki, kingaku) VALUES
 (1, 20261115, 1, 1, 101, 1, 1, 101500, 1, 4900000000011, 100, 10, '醤油 1L', 10, 500, 0, 5000),
 (1, 20261115, 1, 1, 101, 1, 2, 101500, 1, 4900000000028, 200, 20, '洗剤', 7, 1000, 0, 7000),
 (1, 20261125, 1, 1, 102, 1, 1, 143000, 2, 4900000000011, 100, 10, '醤油 1L', 16, 500, 0, 8000),
 (1, 20261203, 2, 2, 201, 2, 1, 110000, 2, 4900000000028, 200, 20, '洗剤', -1, 1500, 0, -1500);
