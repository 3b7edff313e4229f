-- 30_master: マスタ・辞書のテーブル（ライブラリの Entity と、H02 の SQL が読み書きする列）
-- 会員・PC・グループ・ユーザー ID は char(n)（コードが後ろに空白を詰めて渡すので = が空白を無視する）。
-- 会員辞書系の適用期間（apl_stt_ymd～apl_tmt_ymd）は T070MemberDic と同じく数値の yyyymmdd、
-- 郵便局・郵便番号系の適用期間（RcdAplSttYmd～RcdAplTmtYmd）は文字列の yyyymmdd。

-- ============================================================================================
-- 顧客・商品・記事（ユーザーまたはログイングループのマスタ。共用しないときは login_group_id が空白）
-- ============================================================================================

-- 顧客マスタ
CREATE TABLE T070CliMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    kokyaku_long_seq       integer      NOT NULL,   -- 顧客通番（届け先グループの kokyaku_long_cd が指す）
    kokyaku_goirai_sbt     char(1),                 -- ご依頼主として使う（1）
    kokyaku_otodoke_sbt    char(1),                 -- お届け先として使う（1）
    kokyaku_syuka_sbt      char(1),                 -- 集荷先として使う（1）
    kokyaku_key_cd         varchar(20),
    kokyaku1_nm            varchar(100),
    kokyaku2_nm            varchar(100),
    kokyakukana1_kn        varchar(100),
    kokyakukana2_kn        varchar(100),
    keisho_kbn             varchar(2),
    kokyaku_zip            varchar(8),
    kokyaku_adr1           varchar(100),
    kokyaku_adr2           varchar(100),
    kokyaku_adr3           varchar(100),
    kokyaku_tel            varchar(20),
    kokyaku_jis            varchar(11),
    mail1_adr              varchar(100),
    mail1_sbt              varchar(2),
    mail2_adr              varchar(100),
    todokehagaki_kbn       char(1),
    todokemail_kbn         char(1),
    niokurishiji_kbn       char(1),
    haitatsumail_kbn       char(1),
    saihaitatsumail_kbn    char(1),
    kyokudomemail_kbn      char(1),
    kyokudome_kbn          char(1),
    yubin_sbt              char(1),
    horei_sbt              char(1),
    motochaku_sbt          char(1),
    daibiki_sbt            char(1),
    print_no               varchar(10),
    haitatsujikan_kbn      varchar(2),
    syukajikan_kbn         varchar(2),
    kiji1                  varchar(100),
    kiji2                  varchar(100),
    kokyaku_biko01         varchar(100),
    kokyaku_biko02         varchar(100),
    kokyaku_biko03         varchar(100),
    kokyaku_biko04         varchar(100),
    kokyaku_biko05         varchar(100),
    kokyaku_biko06         varchar(100),
    kokyaku_biko07         varchar(100),
    kokyaku_biko08         varchar(100),
    kokyaku_biko09         varchar(100),
    kokyaku_biko10         varchar(100),
    saki_com_member_id     char(8),
    saki_com_pc_id         char(4),
    saki_login_user_id     char(30),
    PRIMARY KEY (kokyaku_long_seq)
);

-- 商品マスタ
CREATE TABLE T070PdtMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    shohin_cd              varchar(20)  NOT NULL,
    shohin_nm              varchar(100),
    shohin_suryo           numeric(9),
    shohin_jyuryo          numeric(9),
    shohin_tanka           numeric(9),
    tax_rate_kbn           varchar(2),
    shohin_biko01          varchar(100),
    shohin_biko02          varchar(100),
    shohin_biko03          varchar(100),
    shohin_biko04          varchar(100),
    shohin_biko05          varchar(100),
    shohin_biko06          varchar(100),
    shohin_biko07          varchar(100),
    shohin_biko08          varchar(100),
    shohin_biko09          varchar(100),
    shohin_biko10          varchar(100),
    size_kbn               varchar(3),              -- ゆうパックはサイズ（060～170）、郵便は厚さ区分
    horei_sbt              char(1),
    kakitome_security_sbt  char(1),
    over_25kg_kbn          char(1),
    waremono_kbn           char(1),
    namamono_kbn           char(1),
    binrui_kbn             char(1),
    sakasama_ng_kbn        char(1),
    shitadumi_ng_kbn       char(1),
    saki_commember_id      char(8),
    saki_pc_id             char(4),
    saki_login_user_id     char(30),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, shohin_cd)
);

-- セット商品マスタ（セット商品コードごとの構成商品）
CREATE TABLE T070GrpPdtMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    setshohin_cd           varchar(20)  NOT NULL,
    meisai_no              numeric(3)   NOT NULL,
    setshohin_nm           varchar(100),
    shohin_cd              varchar(20),
    shohin_nm              varchar(100),
    shohin_suryo           numeric(9),
    shohin_jyuryo          numeric(9),
    shohin_tanka           numeric(9),
    tax_rate_kbn           varchar(2),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, setshohin_cd, meisai_no)
);

-- 届け先グループマスタ（グループの構成員は顧客マスタの顧客通番）
CREATE TABLE T070GrpDlivryPlcMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    todoke_group_cd        varchar(20)  NOT NULL,
    kokyaku_long_cd        integer      NOT NULL,
    todoke_group_nm        varchar(100),
    del_kbn                char(1)      NOT NULL DEFAULT '0',
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, todoke_group_cd, kokyaku_long_cd)
);

-- 記事マスタ
CREATE TABLE T070AtcMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    kiji_cd                varchar(10)  NOT NULL,
    kiji_nm                varchar(100),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, kiji_cd)
);

-- ============================================================================================
-- コード・設定
-- ============================================================================================

-- コードマスタ（区分名 syscode1 ごとのコード一覧）
CREATE TABLE T070CodMst (
    syscode1               varchar(40)  NOT NULL,
    code_no                varchar(10)  NOT NULL,
    code_nm                varchar(200),
    code_ryaku_nm          varchar(100),            -- 略称（消費税率区分では税率の数値）
    sort_no                numeric(4)   NOT NULL DEFAULT 0,
    PRIMARY KEY (syscode1, code_no)
);

-- 設定マスタ（システムコード SYS_CODE_ID ごとのコードと定数）
CREATE TABLE T070SigStgMst (
    SYS_CODE_ID            varchar(4)   NOT NULL,
    CODE_NO                varchar(10)  NOT NULL,
    CODE_NM                varchar(100),
    CONSTANT01             varchar(100),
    CONSTANT02             varchar(100),
    CONSTANT03             varchar(100),
    CONSTANT04             varchar(100),
    CONSTANT05             varchar(100),
    SORT_NO                numeric(4)   NOT NULL DEFAULT 0,
    PRIMARY KEY (SYS_CODE_ID, CODE_NO)
);

-- システム制御マスタ（ユーザーごとの画面動作の切り替え field1～field20）
CREATE TABLE T070SysControl (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    field1                 varchar(10),
    field2                 varchar(10),
    field3                 varchar(10),
    field4                 varchar(10),
    field5                 varchar(10),
    field6                 varchar(10),
    field7                 varchar(10),
    field8                 varchar(10),
    field9                 varchar(10),
    field10                varchar(10),
    field11                varchar(10),
    field12                varchar(10),
    field13                varchar(10),
    field14                varchar(10),
    field15                varchar(10),
    field16                varchar(10),
    field17                varchar(10),
    field18                varchar(10),
    field19                varchar(10),
    field20                varchar(10),
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id)
);

-- ユーザー連携マスタ（メール通知などの利用可否）
CREATE TABLE T070UsrLinMst (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    haitatsukanryo_mail_kbn  char(1),
    haitatsumail_kbn       char(1),
    saihaitatsumail_kbn    char(1),
    kyokudome_mail_kbn     char(1),
    tsuiseki_no_torikomi_flg char(1),
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id)
);

-- 代引連携設定（ユーザーごとに1行）
CREATE TABLE T070PodStg (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    matome_use             char(1),                 -- 代引まとめ（0:しない 1:ゆうパック 2:ゆうメール 3:両方）
    tax_rate_kbn           varchar(2),
    tax_calc_kbn           char(1),                 -- 0:切捨て 1:四捨五入 2:切上げ
    kanyusya_nm            varchar(100),
    kanyusha_kn1           varchar(100),
    kanyusha_kn2           varchar(100),
    sokin_kbn              char(1),                 -- 0:ゆうちょ銀行 1:ゆうちょ銀行以外
    kinyukikan_cd          varchar(4),
    kinyukikan_nm          varchar(100),
    kinyukikan_sbt         varchar(2),
    shiten_cd              varchar(3),
    shiten_nm              varchar(100),
    bank_account_sbt       varchar(2),
    bank_account           varchar(10),
    daibiki_sokin_kbn      char(1),
    furikae_account1       varchar(5),
    furikae_account2       varchar(1),
    furikae_account3       varchar(7),
    sogo_account1          varchar(5),
    sogo_account2          varchar(1),
    sogo_account3          varchar(8),
    hasso_kbn              char(1),                 -- 差出区分の元（2 は差出区分 1）
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id)
);

-- 送り状（帳票）定義
CREATE TABLE T070DefLdgShtMst (
    comprint_no            varchar(10)  NOT NULL,
    report_type_nm         varchar(100),
    report_file_nm         varchar(100),
    PRIMARY KEY (comprint_no)
);

-- 印刷ラベル設定（ユーザーが使える送り状と、その送り状が対応する郵便種別・オプション）
CREATE TABLE T070PrtLblCnfMst (
    com_member_id                  char(8)      NOT NULL,
    com_pc_id                      char(4)      NOT NULL,
    login_group_id                 char(30)     NOT NULL,
    login_user_id                  char(30)     NOT NULL,
    comprint_no                    varchar(10)  NOT NULL,
    comprint_eda_no                numeric(3)   NOT NULL,
    use_kbn                        varchar(2),
    yupac_shitei_kbn               char(1),
    yubin_mail_shitei_kbn          char(1),
    teikei_yubin_shitei_kbn        char(1),
    teikeigai_yubin_shitei_kbn     char(1),
    haitatsushitei_zon_shitei_kbn  char(1),
    pospacket_shitei_kbn           char(1),
    atena_label_shitei_kbn         char(1),
    yupac_motobarai_shitei_kbn     char(1),
    yupac_chakubarai_shitei_kbn    char(1),
    yupac_daibiki_shitei_kbn       char(1),
    yupac_security_shitei_kbn      char(1),
    yupac_child_shitei_kbn         char(1),
    yupac_reizo_shitei_kbn         char(1),
    yupac_ofuku_shitei_kbn         char(1),
    yupac_kuko_shitei_kbn          char(1),
    yupac_golf_shitei_kbn          char(1),
    yupac_ski_shitei_kbn           char(1),
    yupac_hagaki_shitei_kbn        char(1),
    yubin_daibiki_shitei_kbn       char(1),
    yubin_kakitome_shitei_kbn      char(1),
    yubin_kani_kakitome_shitei_kbn char(1),
    yubin_tkiroku_shitei_kbn       char(1),
    uketen_hikae_shitei_kbn        char(1),
    convenience_uketori_kbn        char(1),
    ittai_picking_kbn              char(1),
    ittai_paid_kbn                 char(1),
    yobi1_kbn                      char(1),
    yobi2_kbn                      char(1),
    yobi3_kbn                      char(1),
    yobi4_kbn                      char(1),
    yobi5_kbn                      char(1),         -- 送り状の型（2 は料金後納の書式）
    yobi6_kbn                      char(1),
    yobi7_kbn                      char(1),
    yobi8_kbn                      char(1),
    yobi9_kbn                      char(1),         -- 1: 通販代引の送り状
    yobi10_kbn                     char(1),
    RcdAplSttYmd                   char(8),
    RcdAplTmtYmd                   char(8),
    toroku_ymd                     varchar(8),
    koshin_ymd                     varchar(8),
    koshin_login_group_id          char(30),
    koshin_login_user_id           char(30),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, comprint_no, comprint_eda_no)
);

-- 個別送り状定義（ユーザーが作ったレイアウトの版）
CREATE TABLE T070SepDefLdgShtMstHer (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    comprint_no            varchar(10)  NOT NULL,
    comprint_eda_no        numeric(4)   NOT NULL,
    report_nm              varchar(100),
    report_file_nm         varchar(100),
    edit_kbn               varchar(2),
    item_cnt               varchar(10),
    copy_no                integer,                 -- rtrim(copy_no) と MAX(copy_no) + 1 の両方に使われる
    ins_ymd                timestamp,
    upd_ymd                timestamp,
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, comprint_no, comprint_eda_no)
);

-- 情報取り込み・出力の設定（ヘッダー）
CREATE TABLE T070MstStgInpOupHer (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    data_nm                varchar(100) NOT NULL,
    io_kbn                 varchar(2),
    display_seq            numeric(5),
    filter_sbt             varchar(2),
    data_ptn               numeric(2),
    data_form              varchar(2),
    header_umu             varchar(2),
    colheader_line_cnt     varchar(5),
    kaigyo_kbn             varchar(2),
    kugiri_kbn             varchar(2),
    custom_separator       varchar(10),
    kakomi_kbn             varchar(2),
    number_boxed_kbn       varchar(2),
    file_path              varchar(260),
    sheet_nm               varchar(100),
    data_type              varchar(2),
    rec_len                varchar(10),
    charset                varchar(20),
    kotei_pos              varchar(10),
    kotei_len              varchar(10),
    kotei_reccnt           varchar(10),
    kotei_itemcnt          varchar(10),
    rech_pos               varchar(10),
    rech_size              varchar(10),
    rech_kbn               varchar(2),
    recb_kbn               varchar(2),
    yuubin_sbt_trs_kbn     varchar(2),
    todokesaki_upd_kbn     varchar(2),
    goirainushi_upd_kbn    varchar(2),
    syukasaki_upd_kbn      varchar(2),
    shohin_upd_kbn         varchar(2),
    torikomi_cnd_kbn       varchar(2),
    ins_ymd                varchar(30),
    upd_ymd                varchar(30),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, data_nm)
);

-- 情報取り込み・出力の設定（項目）
CREATE TABLE T070MstStgInpOupBDw (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_group_id         char(30)     NOT NULL,
    login_user_id          char(30)     NOT NULL,
    filter_nm              varchar(100) NOT NULL,
    field_nm               varchar(100) NOT NULL,
    hd_kbn                 varchar(2),
    item_pos               numeric(5),
    item_len               numeric(5),
    format_kbn             integer,
    header_break           integer,
    check_not_null         integer,
    check_repeat           integer,
    trim_kbn               varchar(2),
    item_fix               varchar(100),
    PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, filter_nm, field_nm)
);

-- 情報取り込み・出力の項目定義（データパターン filter_sbt ごと）
CREATE TABLE T070MstDefInpOupDbs (
    filter_sbt             numeric(2)   NOT NULL,
    field_nm               varchar(100) NOT NULL,
    field_janm             varchar(100),
    field_type             varchar(10),             -- 設定マスタ 23 のコード
    field_size_sys         numeric(5),
    order_no               numeric(5),
    PRIMARY KEY (filter_sbt, field_nm)
);

-- マスタのバージョン情報
CREATE TABLE T070VerInf (
    ver_kbn                varchar(2)   NOT NULL,
    table_name_jp          varchar(100) NOT NULL,
    update_ver             varchar(20),
    PRIMARY KEY (ver_kbn, table_name_jp)
);

-- バックアップ・リストアの記録（会員・PC ごとに1行）
CREATE TABLE T070MstBkupRestore (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    backup_path            varchar(260),
    backup_ymd             varchar(14),             -- yyyyMMddHHmmss
    PRIMARY KEY (com_member_id, com_pc_id)
);

-- ============================================================================================
-- 会員の辞書（代引・連携の判定）
-- ============================================================================================

-- 会員ログインユーザー辞書（ユーザー → 仕分け元コード far_mot_cd・支店連携可否）
CREATE TABLE T070MemberLinDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    far_mot_cd             varchar(10),
    siten_ren_kahi_kbn     char(1),                 -- 1: 支店直接 2: 全国
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id, apl_stt_ymd)
);

-- 会員仕分け辞書（仕分け元コードごとの取扱店・代引まとめ可否）
CREATE TABLE T070MemberFarDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    far_mot_cd             varchar(10)  NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    shop_cop_cd            varchar(10),             -- 利用者の郵便局（T021Office.CorCod）
    shop_cd                varchar(10),             -- 利用者の郵便局（T021Office.OBsCod）
    LbrCorCod              varchar(10),             -- 差出郵便局（T021Office.CorCod）
    LbrOBsCod              varchar(10),             -- 差出郵便局（T021Office.OBsCod）
    FarClcPbyFlg           char(1),                 -- 1: 代引まとめを計算する
    opt_fix_dat_kbn        char(1),                 -- 1: サイズは決まった値だけ
    PRIMARY KEY (com_member_id, com_pc_id, far_mot_cd, apl_stt_ymd)
);

-- 会員仕分け商品辞書（ラベル印字商品ごとの支払方法・顧客コード）
CREATE TABLE T070MemberFarPdtDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    far_mot_cd             varchar(10)  NOT NULL,
    label_print_shohin_cd  varchar(10)  NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    LblPrtMemberPytMtdCod  char(1),                 -- 1: 別納
    ent_cod                varchar(10),
    bes_cod                varchar(10),
    dep001_cod             varchar(10),
    dep002_cod             varchar(10),
    shinnsei098            char(1),                 -- 1: 運賃計算できる
    PRIMARY KEY (com_member_id, com_pc_id, far_mot_cd, label_print_shohin_cd, apl_stt_ymd)
);

-- 会員支店出荷連携辞書（R-PS 連携の依頼先）
CREATE TABLE T070MemberBchShpLnkageDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    lin_shop_cd            varchar(10)  NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    lin_shop_cop_cd        varchar(10),
    lin_shop_nm            varchar(100),            -- 空白は支店（郵便局）への依頼
    shop_cop_cd            varchar(10),
    shop_cd                varchar(10),
    ent_cod                varchar(10),
    bes_cod                varchar(10),
    dep001_cod             varchar(10),
    dep002_cod             varchar(10),
    saki_tel               varchar(20),
    saki_zip               varchar(8),
    saki_adr1              varchar(100),
    saki_adr2              varchar(100),
    saki_adr3              varchar(100),
    saki_nm1               varchar(100),
    saki_nm2               varchar(100),
    saki_keisho_kbn        varchar(2),
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id, lin_shop_cd, apl_stt_ymd)
);

-- 会員取扱所連携辞書（出荷元と出荷先の会員の組）
CREATE TABLE T070MemberHndlngPlcLnkageDic (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    login_user_id          char(30)     NOT NULL,
    syu_com_member_id      char(8)      NOT NULL,
    syu_com_pc_id          char(4)      NOT NULL,
    syu_login_user_id      char(30)     NOT NULL,
    apl_stt_ymd            integer      NOT NULL,
    apl_tmt_ymd            integer      NOT NULL,
    del_kbn                char(1)      NOT NULL DEFAULT '0',
    syu_com_member_nm      varchar(100),
    syu_com_pc_nm          varchar(100),
    syu_login_user_nm      varchar(100),
    syu_entry_nm           varchar(100),
    moto_com_member_nm     varchar(100),
    moto_com_pc_nm         varchar(100),
    moto_login_user_nm     varchar(100),
    PytClnHndlngPlcDiv     char(1),                 -- 支払い側（0: 出荷元 1: 出荷先）
    PRIMARY KEY (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id, syu_login_user_id, apl_stt_ymd)
);

-- 会員追跡番号枠（識別コード・商品ごとの残り個数）
CREATE TABLE T070MemberTuisekiNoWaku (
    com_member_id          char(8)      NOT NULL,
    com_pc_id              char(4)      NOT NULL,
    shikibetsu_cd          varchar(2)   NOT NULL,
    shohin_cd              varchar(10)  NOT NULL,
    tsuiseki_no_kosu       numeric(9),
    PRIMARY KEY (com_member_id, com_pc_id, shikibetsu_cd, shohin_cd)
);

-- 郵便種別・オプションの組 → 貨物商品・ラベル印字商品（'*' はどの値にも当たる。sort_no の小さい行が優先）
CREATE TABLE T070ConvrnPslClaCgoPdt (
    sort_no                        numeric(4)   NOT NULL,
    yubin_sbt                      varchar(2)   NOT NULL,
    horei_sbt                      varchar(2)   NOT NULL,
    motochaku_sbt                  varchar(2)   NOT NULL,
    daibiki_sbt                    varchar(2)   NOT NULL,
    kakitome_security_sbt          varchar(2)   NOT NULL,
    osw_syuka_tanen_code           varchar(2)   NOT NULL,   -- 復路集荷（1: あり）
    kukoriyo_kbn                   varchar(2)   NOT NULL,
    leisure_kbn                    varchar(2)   NOT NULL,
    over_25kg_kbn                  varchar(2)   NOT NULL,
    haitatsu_zon_shiteiyubin_sbt   varchar(2)   NOT NULL,
    haitatsushitei_sbt             varchar(2)   NOT NULL,
    haitatsushitei_yobi_sbt        varchar(2)   NOT NULL,
    jigyoshoshishobako_kbn         varchar(2)   NOT NULL,
    daibiki_matome_kbn             varchar(2)   NOT NULL,
    yumail_spsiyo_kbn              varchar(2)   NOT NULL,
    kamotsu_shohin_cd              varchar(10),
    label_print_shohin_cd          varchar(10),
    PRIMARY KEY (sort_no)
);

-- 代引顧客マスタ（顧客コード ent/bes ごと。CstKnd B: 別納顧客 K: 顧客）
CREATE TABLE T030CmnSpayCstmerMst (
    EntCod                 varchar(10)  NOT NULL,
    BEsCod                 varchar(10)  NOT NULL,
    CstKnd                 char(1)      NOT NULL,
    EntNme                 varchar(100),
    BEsNme                 varchar(100),
    BEsPslNum              varchar(7),
    BEsAdrString           varchar(200),
    CrdFstIssYmd           varchar(8),
    PodCrcUtlFlg           char(1),                 -- 1: 代引まとめ（カード）を使う
    PodCrcCotDiv           char(1),
    PodMnyTrfMtdDiv        char(1),
    PRIMARY KEY (EntCod, BEsCod, CstKnd)
);

-- 集荷入力パタンマスタ（顧客コード・作業店所ごとの入力パタン）
CREATE TABLE T030CliPreGrantPoMst (
    EntCod                 varchar(10)  NOT NULL,
    BEsCod                 varchar(10)  NOT NULL,
    Dep001Cod              varchar(10)  NOT NULL,
    Dep002Cod              varchar(10)  NOT NULL,
    SrvCod                 varchar(2)   NOT NULL,
    RcvPstCod              varchar(10)  NOT NULL,
    RcvOthBshCod           varchar(10)  NOT NULL,
    PckPkgIptPtnCod        varchar(2),              -- 1 以外は受付店控えを付ける
    PRIMARY KEY (EntCod, BEsCod, Dep001Cod, Dep002Cod, SrvCod, RcvPstCod, RcvOthBshCod)
);

-- ============================================================================================
-- 郵便局・郵便番号
-- ============================================================================================

-- 郵便番号一覧
CREATE TABLE T021PostalCodeList (
    PslNum                 varchar(7)   NOT NULL,
    LclPbcBdyCod           varchar(5)   NOT NULL,   -- 全国地方公共団体コード（先頭2桁が都道府県）
    AllPfcNme              varchar(20),
    D20CtyDivWadTwnVlgNme  varchar(50),
    LclAdrNme              varchar(100) NOT NULL,
    D62AzaChoumeNme        varchar(100),
    LrgLotCliNme           varchar(100),            -- 大口事業所名
    BEsPrvMilBoxDiv        char(1),                 -- 事業所・私書箱区分
    PRIMARY KEY (PslNum, LclPbcBdyCod, LclAdrNme)
);

-- 郵便番号 → 仕分け番号・配達店・JIS コード
CREATE TABLE T021SortNo (
    PslNum                 varchar(7)   NOT NULL,
    JISCD                  varchar(11),
    DlvOBsCod              varchar(10),
    OfficeName             varchar(100),
    SrtNumTmnNum           varchar(3),
    SrtNumDlvStoNum        varchar(3),
    SrtNumDlvStoSrt        varchar(3),
    PRIMARY KEY (PslNum)
);

-- 郵便局
CREATE TABLE T021Office (
    CorCod                          varchar(10)  NOT NULL,
    OBsCod                          varchar(10)  NOT NULL,
    RcdAplSttYmd                    char(8)      NOT NULL,
    RcdAplTmtYmd                    char(8),
    OBsNme                          varchar(100),
    OBsSglBytKanNme                 varchar(100),
    OBsEchNme                       varchar(100),
    OBsPslNum                       varchar(7),
    OBsAdr                          varchar(200),
    AllPfcCod                       varchar(2),
    CtyDivWadTwnVlgCod              varchar(3),
    BigAzaPprNamCod                 varchar(3),
    AzaChoumeCod                    varchar(3),
    D48CtyDivWadTwnVlgSglBytKanNme  varchar(100),
    D48BigAzaSmlAzaSglBytKanNme     varchar(100),
    RpsTelNum                       varchar(20),
    RpsFaxNum                       varchar(20),
    StfChgIplYmd                    char(8),
    StfChgRsnCod                    varchar(2),
    OvsOBsCod                       varchar(10),
    OBsCla                          varchar(5),
    CrclteTsp                       timestamp,
    SysRegTsp                       timestamp,
    SysRegUsrIds                    varchar(30),
    SysRegScrPrsIds                 varchar(30),
    SysUdtTsp                       timestamp,
    SysUdtUsrIds                    varchar(30),
    SysUdtScrPrsIds                 varchar(30),
    SysDelFlg                       char(1)      NOT NULL DEFAULT '0',
    SysUdtExclsvKeyNum              integer,
    PRIMARY KEY (CorCod, OBsCod, RcdAplSttYmd)
);

-- 住所（都道府県・市区町村の名称）
CREATE TABLE T021AddressKajo (
    AllPfcCod              varchar(2)   NOT NULL,
    CtyDivWadTwnVlgCod     varchar(3)   NOT NULL,
    BigAzaPprNamCodKjo     varchar(3)   NOT NULL,
    AzaChoumeCodKjo        varchar(3)   NOT NULL,
    RcdAplSttYmd           char(8)      NOT NULL,
    RcdAplTmtYmd           char(8),
    AllPfcNme              varchar(20),
    CtyDivWadTwnVlgNme     varchar(50),
    PRIMARY KEY (AllPfcCod, CtyDivWadTwnVlgCod, BigAzaPprNamCodKjo, AzaChoumeCodKjo, RcdAplSttYmd)
);

-- 郵便番号 → 担当の郵便局（集配・取扱）
CREATE TABLE T021PostalZone (
    PslNum                 varchar(7)   NOT NULL,
    InChrgCorCod           varchar(10)  NOT NULL,
    InChrgOBsCod           varchar(10)  NOT NULL,
    RcdAplSttYmd           char(8)      NOT NULL,
    RcdAplTmtYmd           char(8),
    OBsHdlCla              varchar(5),              -- 取扱区分（11200・13200・21200・24200 は窓口を持たない）
    SysDelFlg              char(1)      NOT NULL DEFAULT '0',
    PRIMARY KEY (PslNum, InChrgCorCod, InChrgOBsCod, RcdAplSttYmd)
);

-- 送達日数（差出と届け先の都道府県の組）
CREATE TABLE T021DeliveryDays (
    FromPfcCod             varchar(2)   NOT NULL,
    ToPfcCod               varchar(2)   NOT NULL,
    DlvDayNum              numeric(2)   NOT NULL,   -- 差し出した日からの日数
    ArvTimBndNme           varchar(40),             -- 到着の時間帯
    BikNme                 varchar(100),
    PRIMARY KEY (FromPfcCod, ToPfcCod)
);

-- 空港の手荷物カウンター
CREATE TABLE T021Airport (
    UtlMapIds              varchar(10)  NOT NULL,
    AirPrtNme              varchar(100),
    AirPrtLggAcePleNme     varchar(100),            -- 手荷物の受け取り場所
    AirPrtPslNum           varchar(7),
    AirPrtOBsCod           varchar(10),             -- 配達の郵便局
    sort_no                numeric(4)   NOT NULL DEFAULT 0,
    PRIMARY KEY (UtlMapIds)
);

-- ゆうパックのサイズ（サイズ区分ごとに選べるサイズ）
CREATE TABLE T050YpkSiz (
    siz_kbn                varchar(2)   NOT NULL,   -- 01: 通常 02: チルド 03: 冷凍
    siz_cd                 varchar(3)   NOT NULL,
    siz_nm                 varchar(40),
    sort_no                numeric(4)   NOT NULL DEFAULT 0,
    PRIMARY KEY (siz_kbn, siz_cd)
);
