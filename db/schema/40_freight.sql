-- 運賃計算（UnchinCalculator）の料金テーブル
-- 金額はすべて1個あたり・税込（円）。帯のある料金は「上限値以下の最小の帯」を使う。

-- 都道府県（JIS 都道府県コード：JIS コードの先頭2桁）→ 地帯
CREATE TABLE T070FrtPfcAra (
    pfc_cd      varchar(2)  NOT NULL,   -- 都道府県コード
    pfc_nm      varchar(10) NOT NULL,   -- 都道府県名
    ara_cd      varchar(2)  NOT NULL,   -- 地帯コード
    PRIMARY KEY (pfc_cd)
);

-- 地帯の組 → ゆうパックの運賃帯（ara_cd_1 <= ara_cd_2 の片側だけを持つ）
CREATE TABLE T070FrtAraZon (
    ara_cd_1    varchar(2)  NOT NULL,   -- 地帯コード（小さい方）
    ara_cd_2    varchar(2)  NOT NULL,   -- 地帯コード（大きい方）
    zon_cd      varchar(1)  NOT NULL,   -- 運賃帯
    PRIMARY KEY (ara_cd_1, ara_cd_2)
);

-- ゆうパック基本運賃（運賃帯 × サイズ）
CREATE TABLE T070FrtYpkRat (
    zon_cd      varchar(1)  NOT NULL,   -- 運賃帯
    size_kbn    numeric(3)  NOT NULL,   -- サイズ（3辺合計cmの上限：60～170）
    unchin_amn  numeric(7)  NOT NULL,   -- 基本運賃
    PRIMARY KEY (zon_cd, size_kbn)
);

-- 郵便料金（郵便種別 × 規格外 × 厚さ × 重量）
CREATE TABLE T070FrtYbnRat (
    yubin_sbt       varchar(1)  NOT NULL,   -- 郵便種別（1:ゆうメール 2:定形 3:定形外 5:ポスパケット 7:定形時間帯指定 8:定形外時間帯指定 9:ゆうパケット）
    kikakugai_flg   varchar(1)  NOT NULL,   -- 規格外（1:規格外 0:規格内）
    atsusa_sbt      varchar(2)  NOT NULL,   -- 厚さ種別（ゆうパケットのみ。それ以外は 0）
    jyuryo_max      numeric(5)  NOT NULL,   -- 重量の上限（g）
    kihonryokin_amn numeric(7)  NOT NULL,   -- 基本料金
    PRIMARY KEY (yubin_sbt, kikakugai_flg, atsusa_sbt, jyuryo_max)
);

-- 割引・割増・代引手数料・書留料・速達料・消費税率
CREATE TABLE T070FrtFee (
    fee_cd      varchar(20) NOT NULL,           -- 料金コード
    max_val     numeric(9)  NOT NULL,           -- 帯の上限（サイズ／重量g／金額円。一律は 999999999）
    fee_amn     numeric(7)  NOT NULL DEFAULT 0, -- 定額
    fee_pct     numeric(5,2) NOT NULL DEFAULT 0,-- 率（%。割引・割増は対象の運賃に対する率、TAX は消費税率）
    fee_nm      varchar(40) NOT NULL,           -- 名称
    PRIMARY KEY (fee_cd, max_val)
);
