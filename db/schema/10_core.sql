-- 10_core: データ層（SQL Server の構文の受け皿と会員区分辞書）
-- Byd.Connection の代替（stubs/Byd.Connection）が直さない SQL Server の構文をデータベース側で受ける。

-- 文字列の + 連結（SQL Server と同じく NULL が混じれば NULL、char(n) の後ろの空白は残す）
CREATE FUNCTION mssql_concat(text, text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT $1 || $2';
CREATE FUNCTION mssql_concat(bpchar, text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT concat($1, $2)';
CREATE FUNCTION mssql_concat(text, bpchar) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT concat($1, $2)';
CREATE FUNCTION mssql_concat(bpchar, bpchar) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS 'SELECT concat($1, $2)';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = mssql_concat);
CREATE OPERATOR + (LEFTARG = bpchar, RIGHTARG = text, FUNCTION = mssql_concat);
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = bpchar, FUNCTION = mssql_concat);
CREATE OPERATOR + (LEFTARG = bpchar, RIGHTARG = bpchar, FUNCTION = mssql_concat);

-- ISNULL(a, b): 同じ型（または共通の型）ならその型、文字列と数値なら文字列（SQL Server は a の型に揃える）
CREATE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE FUNCTION isnull(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE FUNCTION isnull(text, numeric) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2::text)';

-- 会員区分辞書（SystemContext.MemberDic の元）。適用期間（apl_stt_ymd～apl_tmt_ymd）は他の会員辞書と同じく数値の yyyymmdd
CREATE TABLE T070MemberDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    pc_discrm_cd           varchar(32),
    com_member_nm          varchar(100),
    com_pc_nm              varchar(100),
    trd_stop_kbn           char(1),
    platform_id            varchar(10),
    db_sbt                 char(1),
    env_kbn                char(1),
    acd_status_lbk_xst     char(1),
    tel_dic_use_kbn        char(1),
    mlt_add_mode_kbn       char(1),
    cst_xst                char(1),
    cst_biko               varchar(200),
    FrzUtlPbyFlg           char(1),
    ReservOptUtlPbyFlg     char(1),
    QRCodePriChrUtlPbyFlg  char(1),
    NumWthYuhMalUtlPbyFlg  char(1),
    LblLyoutrFncUtlPbyFlg  char(1),
    ReservLnkageUtlPbyFlg  char(1),
    FixLnkageUtlPbyFlg     char(1),
    PRIMARY KEY (com_member_id, com_pc_id, apl_stt_ymd)
);
