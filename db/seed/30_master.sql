-- 30_master seed: 試験会員 '001'（PC '001'・グループ '001'・ユーザー 'usr'、MainForm が設定する ID）のマスタと辞書。
-- 出荷先会員として '002'（PC '001'・ユーザー 'usr2'）も持つ。char(n) の列は後ろの空白を自動で詰める。
-- 郵便番号は住所検索エンジンの代替（stubs/SHRJIS）と同じ番号・JIS コードを使う。

-- ============================================================================================
-- コードマスタ
-- ============================================================================================
INSERT INTO T070CodMst (syscode1, code_no, code_nm, code_ryaku_nm, sort_no) VALUES
    ('消費税率区分', '1', '10%', '10', 1),
    ('消費税率区分', '2', '8%（軽減税率）', '8', 2),
    ('郵便局名URL', '1', 'https://www.post.japanpost.jp/shiten_search/index.html', NULL, 1),
    ('金融機関種別', '1', '銀行', NULL, 1),
    ('金融機関種別', '2', '信用金庫', NULL, 2),
    ('金融機関種別', '3', '信用組合', NULL, 3),
    ('金融機関種別', '4', '労働金庫', NULL, 4),
    ('金融機関種別', '5', '農業協同組合', NULL, 5),
    ('口座種別', '1', '普通', NULL, 1),
    ('口座種別', '2', '当座', NULL, 2),
    ('敬称区分', '1', '様', NULL, 1),
    ('敬称区分', '2', '御中', NULL, 2),
    ('敬称区分', '3', '殿', NULL, 3),
    ('敬称区分', '0', 'なし', NULL, 4),
    ('チャイム区分', '1', 'チャイムを鳴らす', NULL, 1),
    ('チャイム区分', '2', 'チャイムを鳴らさない', NULL, 2),
    ('配達指定場所コード区分', '01', '玄関前', NULL, 1),
    ('配達指定場所コード区分', '02', '車庫', NULL, 2),
    ('配達指定場所コード区分', '03', '物置', NULL, 3),
    ('配達指定場所コード区分', '04', '裏口', NULL, 4),
    ('配達指定場所コード区分', '05', 'メーターボックス', NULL, 5),
    ('指定場所第１希望', '01', '玄関前', NULL, 1),
    ('指定場所第１希望', '02', '車庫', NULL, 2),
    ('指定場所第１希望', '03', '物置', NULL, 3),
    ('指定場所第１希望', '04', '裏口', NULL, 4),
    ('指定場所第１希望', '05', 'メーターボックス', NULL, 5),
    ('商品サイズ区分', '060', '60サイズ', NULL, 1),
    ('商品サイズ区分', '080', '80サイズ', NULL, 2),
    ('商品サイズ区分', '100', '100サイズ', NULL, 3),
    ('商品サイズ区分', '120', '120サイズ', NULL, 4),
    ('商品サイズ区分', '140', '140サイズ', NULL, 5),
    ('商品サイズ区分', '160', '160サイズ', NULL, 6),
    ('商品サイズ区分', '170', '170サイズ', NULL, 7),
    ('商品厚さ区分', '1', '厚さ1cm以内', NULL, 1),
    ('商品厚さ区分', '2', '厚さ2cm以内', NULL, 2),
    ('商品厚さ区分', '3', '厚さ3cm以内', NULL, 3),
    ('商品厚さ区分', '99', '規格外', NULL, 4),
    ('配達時間帯区分', '01', '午前中', NULL, 1),
    ('配達時間帯区分', '02', '12時頃～14時頃', NULL, 2),
    ('配達時間帯区分', '03', '14時頃～16時頃', NULL, 3),
    ('配達時間帯区分', '04', '16時頃～18時頃', NULL, 4),
    ('配達時間帯区分', '05', '18時頃～20時頃', NULL, 5),
    ('配達時間帯区分', '06', '19時頃～21時頃', NULL, 6),
    ('配達時間帯区分（郵便）', '01', '午前', NULL, 1),
    ('配達時間帯区分（郵便）', '02', '午後', NULL, 2),
    ('配達時間帯区分（郵便）', '03', '夜間', NULL, 3),
    ('速達・配達日指定種別', '0', 'なし', NULL, 1),
    ('速達・配達日指定種別', '1', '速達', NULL, 2),
    ('速達・配達日指定種別', '2', '配達日指定', NULL, 3),
    ('集荷時間帯区分', '01', '午前中', NULL, 1),
    ('集荷時間帯区分', '02', '13時～15時', NULL, 2),
    ('集荷時間帯区分', '03', '15時～17時', NULL, 3),
    ('レジャー区分', '0', 'なし', NULL, 0),
    ('レジャー区分', '1', 'ゴルフ', NULL, 1),
    ('レジャー区分', '2', 'スキー', NULL, 2),
    ('セット商品名ラベル印字区分', '0', '印字しない', NULL, 1),
    ('セット商品名ラベル印字区分', '1', '印字する', NULL, 2),
    ('変更種別', '1', '項目の追加', NULL, 1),
    ('変更種別', '2', '項目の変更', NULL, 2);

-- ============================================================================================
-- 設定マスタ
--   12: 画面の入力種別（CONSTANT03 が「ゆうパック」ならゆうパック系）
--   23: 取り込み項目の型  25: 保冷種別  56: 金額の上限（CONSTANT01）  57: 留置期間（CONSTANT01 が表示）
--   58: 1 は保存時に確認する  59: 発送予定日の範囲（CONSTANT01 日前～CONSTANT02 日後。1 ゆうパック 2 郵便）
--   60: 印紙税（CONSTANT02～CONSTANT03 円の課税金額に CONSTANT01 円）
--   61: 送金手数料（送金区分 CONSTANT04 の CONSTANT02～CONSTANT03 円に CONSTANT01 円）
--   65: 厚さ区分 → 運賃計算の厚さ種別  68: ゆうメールまとめの送り状番号（CONSTANT01）
-- ============================================================================================
INSERT INTO T070SigStgMst (SYS_CODE_ID, CODE_NO, CODE_NM, CONSTANT01, CONSTANT02, CONSTANT03, CONSTANT04, SORT_NO) VALUES
    ('12', '01', 'ゆうパック（簡易）', NULL, NULL, 'ゆうパック', NULL, 1),
    ('12', '02', '郵便（簡易）', NULL, NULL, '郵便', NULL, 2),
    ('12', '03', 'ゆうパック', NULL, NULL, 'ゆうパック', NULL, 3),
    ('12', '04', '郵便', NULL, NULL, '郵便', NULL, 4),
    ('12', '05', '出荷先発行（ゆうパック）', NULL, NULL, 'ゆうパック', NULL, 5),
    ('12', '06', '出荷先発行（郵便）', NULL, NULL, '郵便', NULL, 6),
    ('12', '07', 'R-PS連携', NULL, NULL, 'ゆうパック', NULL, 7),
    ('23', '01', '文字列', 'TEXT', NULL, NULL, NULL, 1),
    ('23', '02', '数値', 'NUMBER', NULL, NULL, NULL, 2),
    ('23', '03', '日付', 'DATE', NULL, NULL, NULL, 3),
    ('25', '0', 'なし', NULL, NULL, NULL, NULL, 1),
    ('25', '1', 'チルド', NULL, NULL, NULL, NULL, 2),
    ('25', '2', '冷凍', NULL, NULL, NULL, NULL, 3),
    ('56', '1', '損害要償額の上限（セキュリティあり）', '500000', NULL, NULL, NULL, 1),
    ('56', '2', '損害要償額の上限（書留）', '5000000', NULL, NULL, NULL, 2),
    ('56', '3', '代金引換金額の上限（1個あたり）', '300000', NULL, NULL, NULL, 3),
    ('56', '4', '代金引換金額の上限（1個あたり・セキュリティ）', '500000', NULL, NULL, NULL, 4),
    ('56', '5', '代金引換金額の上限（まとめ合計）', '3000000', NULL, NULL, NULL, 5),
    ('56', '6', '代金引換金額の上限', '300000', NULL, NULL, NULL, 6),
    ('56', '7', '代金引換金額の上限（セキュリティ）', '500000', NULL, NULL, NULL, 7),
    ('56', '8', '代金引換金額の上限（郵便）', '300000', NULL, NULL, NULL, 8),
    ('56', '9', '代金引換金額の上限（簡易書留）', '300000', NULL, NULL, NULL, 9),
    ('56', '10', '代金引換金額の上限（書留）', '500000', NULL, NULL, NULL, 10),
    ('56', '11', '損害要償額の上限（セキュリティなし）', '300000', NULL, NULL, NULL, 11),
    ('56', '12', '損害要償額の上限（簡易書留）', '50000', NULL, NULL, NULL, 12),
    ('57', '07', '留置期間', '7日間', NULL, NULL, NULL, 1),
    ('57', '10', '留置期間', '10日間', NULL, NULL, NULL, 2),
    ('57', '30', '留置期間', '30日間', NULL, NULL, NULL, 3),
    ('58', '1', '保存時の確認メッセージ', '1', NULL, NULL, NULL, 1),
    ('59', '1', '発送予定日の範囲（ゆうパック）', '1', '11', NULL, NULL, 1),
    ('59', '2', '発送予定日の範囲（郵便）', '1', '11', NULL, NULL, 2),
    ('60', '1', '印紙税', '0', '0', '49999', NULL, 1),
    ('60', '2', '印紙税', '200', '50000', '1000000', NULL, 2),
    ('60', '3', '印紙税', '400', '1000001', '2000000', NULL, 3),
    ('60', '4', '印紙税', '600', '2000001', '3000000', NULL, 4),
    ('61', '1', '送金手数料（ゆうちょ銀行）', '130', '1', '30000', '0', 1),
    ('61', '2', '送金手数料（ゆうちょ銀行）', '340', '30001', '99999999', '0', 2),
    ('61', '3', '送金手数料（ゆうちょ銀行以外）', '220', '1', '30000', '1', 3),
    ('61', '4', '送金手数料（ゆうちょ銀行以外）', '440', '30001', '99999999', '1', 4),
    ('65', '1', '厚さ1cm以内', '1', NULL, NULL, NULL, 1),
    ('65', '2', '厚さ2cm以内', '2', NULL, NULL, NULL, 2),
    ('65', '3', '厚さ3cm以内', '3', NULL, NULL, NULL, 3),
    ('65', '99', '規格外', '99', NULL, NULL, NULL, 4),
    ('68', '1', 'ゆうメールまとめ', '201', NULL, NULL, NULL, 1);

-- システム制御（自動印刷・電話番号での検索・未登録コードの登録案内をすべて使う）
INSERT INTO T070SysControl (com_member_id, com_pc_id, login_user_id,
    field1, field2, field3, field4, field5, field6, field7, field8, field9, field10,
    field11, field12, field13, field14, field15, field16) VALUES
    ('001', '001', 'usr', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '0', '1', '1', '1', '0', '1');

-- ユーザー連携（メール通知をすべて使う）
INSERT INTO T070UsrLinMst (com_member_id, com_pc_id, login_user_id,
    haitatsukanryo_mail_kbn, haitatsumail_kbn, saihaitatsumail_kbn, kyokudome_mail_kbn, tsuiseki_no_torikomi_flg) VALUES
    ('001', '001', 'usr', '1', '1', '1', '1', '0');

-- 代引連携設定（税率 10%・切捨て、ゆうちょ銀行の通常払込口座へ送金）
INSERT INTO T070PodStg (com_member_id, com_pc_id, login_user_id, matome_use, tax_rate_kbn, tax_calc_kbn,
    kanyusya_nm, kanyusha_kn1, kanyusha_kn2, sokin_kbn, kinyukikan_cd, kinyukikan_nm, kinyukikan_sbt,
    shiten_cd, shiten_nm, bank_account_sbt, bank_account, daibiki_sokin_kbn,
    furikae_account1, furikae_account2, furikae_account3, sogo_account1, sogo_account2, sogo_account3, hasso_kbn) VALUES
    ('001', '001', 'usr', '0', '1', '0',
     'テスト通販', 'ﾃｽﾄ', 'ﾂｳﾊﾝ', '0', '9900', 'ゆうちょ銀行', '1',
     '019', '〇一九店', '1', '1234567', '2',
     '00100', '1', '123456', '', '', '', '0');

-- ============================================================================================
-- 送り状と印刷ラベル設定（ゆうパックの元払・着払・代引・ゴルフ/スキー/空港、郵便の一般・代引・書留）
-- ============================================================================================
INSERT INTO T070DefLdgShtMst (comprint_no, report_type_nm, report_file_nm) VALUES
    ('101', 'ゆうパック元払サーマルラベル', 'YPK_MOTO.rpx'),
    ('102', '新・ゆうパックラベル（普通用着払）', 'YPK_CHAKU.rpx'),
    ('103', '新・代金引換ゆうパックラベル（通常払込み用）', 'YPK_DAIBIKI.rpx'),
    ('104', 'ゴルフ・スキー・空港ラベル（片道）', 'YPK_LEISURE.rpx'),
    ('105', 'ゴルフ・スキー・空港ラベル（往復）', 'YPK_LEISURE_OFUKU.rpx'),
    ('201', '市販タック', 'YBN_TACK.rpx'),
    ('202', '代引ラベル（簡易・普通）（通常払込み用）', 'YBN_DAIBIKI.rpx'),
    ('203', 'セキュリティラベル（書留）', 'YBN_KAKITOME.rpx');

INSERT INTO T070PrtLblCnfMst (com_member_id, com_pc_id, login_group_id, login_user_id, comprint_no, comprint_eda_no, use_kbn,
    yupac_shitei_kbn, yubin_mail_shitei_kbn, teikei_yubin_shitei_kbn, teikeigai_yubin_shitei_kbn,
    haitatsushitei_zon_shitei_kbn, pospacket_shitei_kbn, atena_label_shitei_kbn,
    yupac_motobarai_shitei_kbn, yupac_chakubarai_shitei_kbn, yupac_daibiki_shitei_kbn, yupac_security_shitei_kbn,
    yupac_child_shitei_kbn, yupac_reizo_shitei_kbn, yupac_ofuku_shitei_kbn, yupac_kuko_shitei_kbn,
    yupac_golf_shitei_kbn, yupac_ski_shitei_kbn, yupac_hagaki_shitei_kbn,
    yubin_daibiki_shitei_kbn, yubin_kakitome_shitei_kbn, yubin_kani_kakitome_shitei_kbn, yubin_tkiroku_shitei_kbn,
    uketen_hikae_shitei_kbn, convenience_uketori_kbn, yobi5_kbn, yobi8_kbn, yobi9_kbn, RcdAplSttYmd, RcdAplTmtYmd) VALUES
    ('001', '001', '001', 'usr', '101', 1, '1', '1', '0', '0', '0', '1', '0', '0',
     '1', '0', '0', '1', '1', '1', '0', '0', '0', '0', '1', '0', '0', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '102', 1, '1', '1', '0', '0', '0', '1', '0', '0',
     '0', '1', '0', '1', '1', '1', '0', '0', '0', '0', '1', '0', '0', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '103', 1, '1', '1', '0', '0', '0', '1', '0', '0',
     '0', '0', '1', '1', '1', '1', '0', '0', '0', '0', '1', '0', '0', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '104', 1, '1', '1', '0', '0', '0', '1', '0', '0',
     '1', '1', '0', '1', '0', '0', '0', '1', '1', '1', '1', '0', '0', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '105', 1, '1', '1', '0', '0', '0', '1', '0', '0',
     '1', '1', '0', '1', '0', '0', '1', '1', '1', '1', '1', '0', '0', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '201', 1, '1', '0', '1', '1', '1', '0', '1', '1',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '1', '1', '1', '1', '0', '1', '0', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '202', 1, '1', '0', '1', '1', '1', '0', '1', '1',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '1', '1', '1', '1', '1', '0', '1', '1', '0', '19900101', '99991231'),
    ('001', '001', '001', 'usr', '203', 1, '1', '0', '1', '1', '1', '0', '1', '1',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '1', '0', '0', '1', '0', '1', '0', '0', '19900101', '99991231');

-- ============================================================================================
-- 顧客・届け先グループ・商品・セット商品・記事
-- S2～S7 は開くと CommonCust を 1（グループ共用）にし、MainForm（コマンドライン）は CommonPdt を 1 にするが、S1 や
-- 呼び出し元の設定しだいでは 0（ユーザーのもの。グループは空白）のまま使われるので、顧客・届け先グループ・商品・
-- セット商品は両方の持ち方で同じ内容を持つ（顧客通番はグループ共用が 1～3、ユーザーのものが 11～13）
-- ============================================================================================
INSERT INTO T070CliMst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_long_seq,
    kokyaku_goirai_sbt, kokyaku_otodoke_sbt, kokyaku_syuka_sbt, kokyaku_key_cd,
    kokyaku1_nm, kokyaku2_nm, kokyakukana1_kn, kokyakukana2_kn, keisho_kbn,
    kokyaku_zip, kokyaku_adr1, kokyaku_adr2, kokyaku_adr3, kokyaku_tel, kokyaku_jis, mail1_adr, mail1_sbt,
    todokehagaki_kbn, todokemail_kbn, niokurishiji_kbn, haitatsumail_kbn, saihaitatsumail_kbn, kyokudomemail_kbn, kyokudome_kbn,
    yubin_sbt, horei_sbt, motochaku_sbt, daibiki_sbt, print_no, haitatsujikan_kbn, syukajikan_kbn, kiji1, kiji2, kokyaku_biko01) VALUES
    ('001', '001', '001', 'usr', 1, '1', '1', '1', 'C0001',
     'テスト商事株式会社', '総務部', 'ﾃｽﾄｼｮｳｼﾞ', 'ｿｳﾑﾌﾞ', '2',
     '1000005', '東京都千代田区', '丸の内１－１－１', 'テストビル５階', '03-1111-2222', '13101002000', 'info@example.com', '1',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '101', '', '', '書類在中', '取扱注意', '顧客備考１'),
    ('001', '001', '001', 'usr', 2, '0', '1', '0', 'C0002',
     '山田　太郎', '', 'ﾔﾏﾀﾞ ﾀﾛｳ', '', '1',
     '5300001', '大阪府大阪市北区', '梅田１－２－３', '', '06-3333-4444', '27127001000', 'yamada@example.com', '1',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '101', '', '', '', '', ''),
    ('001', '001', '001', 'usr', 3, '0', '1', '0', 'C0003',
     '佐藤　花子', '', 'ｻﾄｳ ﾊﾅｺ', '', '1',
     '0600001', '北海道札幌市中央区', '北一条西２－１', '', '011-555-6666', '01101001000', '', '',
     '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '101', '', '', '', '', '');

INSERT INTO T070GrpDlivryPlcMst (com_member_id, com_pc_id, login_group_id, login_user_id, todoke_group_cd, kokyaku_long_cd, todoke_group_nm, del_kbn) VALUES
    ('001', '001', '001', 'usr', 'G001', 2, 'テスト届け先グループ', '0'),
    ('001', '001', '001', 'usr', 'G001', 3, 'テスト届け先グループ', '0');

INSERT INTO T070PdtMst (com_member_id, com_pc_id, login_group_id, login_user_id, shohin_cd, shohin_nm,
    shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn, shohin_biko01, size_kbn, horei_sbt, kakitome_security_sbt,
    over_25kg_kbn, waremono_kbn, namamono_kbn, binrui_kbn, sakasama_ng_kbn, shitadumi_ng_kbn) VALUES
    ('001', '001', '001', 'usr', 'S001', 'テスト商品Ａ', 1, 500, 1000, '1', '商品備考Ａ', '060', '0', '0', '0', '0', '0', '0', '0', '0'),
    ('001', '001', '001', 'usr', 'S002', 'テスト商品Ｂ', 2, 300, 500, '2', '商品備考Ｂ', '080', '0', '0', '0', '1', '0', '0', '0', '0'),
    ('001', '001', '001', 'usr', 'S003', 'テスト冊子', 1, 200, 800, '1', '', '1', '0', '0', '0', '0', '0', '0', '0', '0');

INSERT INTO T070GrpPdtMst (com_member_id, com_pc_id, login_group_id, login_user_id, setshohin_cd, meisai_no, setshohin_nm,
    shohin_cd, shohin_nm, shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn) VALUES
    ('001', '001', '001', 'usr', 'SET01', 1, 'テストセット', 'S001', 'テスト商品Ａ', 1, 500, 1000, '1'),
    ('001', '001', '001', 'usr', 'SET01', 2, 'テストセット', 'S002', 'テスト商品Ｂ', 2, 300, 500, '2');

-- 記事は共用しない（CommonKiji が 0）のでグループは空白
INSERT INTO T070AtcMst (com_member_id, com_pc_id, login_group_id, login_user_id, kiji_cd, kiji_nm) VALUES
    ('001', '001', ' ', 'usr', 'K01', '書類在中'),
    ('001', '001', ' ', 'usr', 'K02', 'ワレモノ注意'),
    ('001', '001', ' ', 'usr', 'K03', '天地無用');

-- ============================================================================================
-- 会員の辞書（会員 001 と出荷先会員 002。仕分け元コード 0001、差出郵便局 001/00001）
-- ============================================================================================
INSERT INTO T070MemberLinDic (com_member_id, com_pc_id, login_user_id, apl_stt_ymd, apl_tmt_ymd, far_mot_cd, siten_ren_kahi_kbn) VALUES
    ('001', '001', 'usr', 19900101, 99991231, '0001', '1'),
    ('002', '001', 'usr2', 19900101, 99991231, '0001', '1');

INSERT INTO T070MemberFarDic (com_member_id, com_pc_id, far_mot_cd, apl_stt_ymd, apl_tmt_ymd,
    shop_cop_cd, shop_cd, LbrCorCod, LbrOBsCod, FarClcPbyFlg, opt_fix_dat_kbn) VALUES
    ('001', '001', '0001', 19900101, 99991231, '001', '00001', '001', '00001', '0', '0'),
    ('002', '001', '0001', 19900101, 99991231, '001', '00001', '001', '00001', '0', '0');

-- 郵便種別・オプション → ラベル印字商品（100001 ゆうパック 100002 ゆうパック代引 200001 郵便 200002 郵便代引）
INSERT INTO T070ConvrnPslClaCgoPdt (sort_no, yubin_sbt, horei_sbt, motochaku_sbt, daibiki_sbt, kakitome_security_sbt,
    osw_syuka_tanen_code, kukoriyo_kbn, leisure_kbn, over_25kg_kbn, haitatsu_zon_shiteiyubin_sbt, haitatsushitei_sbt,
    haitatsushitei_yobi_sbt, jigyoshoshishobako_kbn, daibiki_matome_kbn, yumail_spsiyo_kbn, kamotsu_shohin_cd, label_print_shohin_cd) VALUES
    (1, '0', '*', '*', '1', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', 'YP02', '100002'),
    (2, '0', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', 'YP01', '100001'),
    (3, '*', '*', '*', '1', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', 'YM02', '200002'),
    (4, '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', '*', 'YM01', '200001');

INSERT INTO T070MemberFarPdtDic (com_member_id, com_pc_id, far_mot_cd, label_print_shohin_cd, apl_stt_ymd, apl_tmt_ymd,
    LblPrtMemberPytMtdCod, ent_cod, bes_cod, dep001_cod, dep002_cod, shinnsei098)
SELECT m.member_id, '001', '0001', p.label_cd, 19900101, 99991231, '2', '1000000001', '001', '001', '001', '1'
  FROM (VALUES ('001'), ('002')) AS m(member_id)
 CROSS JOIN (VALUES ('100001'), ('100002'), ('200001'), ('200002')) AS p(label_cd);

INSERT INTO T030CmnSpayCstmerMst (EntCod, BEsCod, CstKnd, EntNme, BEsNme, BEsPslNum, BEsAdrString, CrdFstIssYmd,
    PodCrcUtlFlg, PodCrcCotDiv, PodMnyTrfMtdDiv) VALUES
    ('1000000001', '001', 'B', 'テスト通販株式会社', '本社', '1000001', '東京都千代田区千代田１－１', '20200401', '1', '0', '1'),
    ('1000000001', '001', 'K', 'テスト通販株式会社', '本社', '1000001', '東京都千代田区千代田１－１', '20200401', '1', '0', '1');

INSERT INTO T030CliPreGrantPoMst (EntCod, BEsCod, Dep001Cod, Dep002Cod, SrvCod, RcvPstCod, RcvOthBshCod, PckPkgIptPtnCod) VALUES
    ('1000000001', '001', '001', '001', '00', '001', '00001', '1');

-- R-PS 連携の依頼先（名称のある依頼先は取引先への依頼）
INSERT INTO T070MemberBchShpLnkageDic (com_member_id, com_pc_id, login_user_id, lin_shop_cd, apl_stt_ymd, apl_tmt_ymd,
    lin_shop_cop_cd, lin_shop_nm, shop_cop_cd, shop_cd, ent_cod, bes_cod, dep001_cod, dep002_cod,
    saki_tel, saki_zip, saki_adr1, saki_adr2, saki_adr3, saki_nm1, saki_nm2, saki_keisho_kbn) VALUES
    ('001', '001', 'usr', '10001', 19900101, 99991231,
     '001', 'テスト物流センター', '001', '00001', '1000000001', '001', '001', '001',
     '03-5555-6666', '1500002', '東京都渋谷区', '渋谷３－３－３', '', 'テスト物流センター', '', '2');

-- 出荷元 001 と出荷先 002 の組
INSERT INTO T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id, syu_login_user_id,
    apl_stt_ymd, apl_tmt_ymd, del_kbn, syu_com_member_nm, syu_com_pc_nm, syu_login_user_nm, syu_entry_nm,
    moto_com_member_nm, moto_com_pc_nm, moto_login_user_nm, PytClnHndlngPlcDiv) VALUES
    ('001', '001', 'usr', '002', '001', 'usr2', 19900101, 99991231, '0', 'テスト出荷先会員', 'PC1', 'ユーザー2', 'テスト出荷先',
     '試験会員', '試験PC', 'ユーザー', '0');

INSERT INTO T070MemberTuisekiNoWaku (com_member_id, com_pc_id, shikibetsu_cd, shohin_cd, tsuiseki_no_kosu) VALUES
    ('001', '001', '2', '105', 100);

-- ============================================================================================
-- 郵便局・郵便番号（住所検索エンジンの代替と同じ郵便番号と、羽田空港）
-- ============================================================================================
INSERT INTO T021PostalCodeList (PslNum, LclPbcBdyCod, AllPfcNme, D20CtyDivWadTwnVlgNme, LclAdrNme, D62AzaChoumeNme, LrgLotCliNme, BEsPrvMilBoxDiv) VALUES
    ('1000001', '13101', '東京都', '千代田区', '千代田', '', '', '0'),
    ('1000005', '13101', '東京都', '千代田区', '丸の内', '', '', '0'),
    ('1500002', '13113', '東京都', '渋谷区', '渋谷', '', '', '0'),
    ('1440041', '13111', '東京都', '大田区', '羽田空港', '', '', '0'),
    ('5300001', '27127', '大阪府', '大阪市北区', '梅田', '', '', '0'),
    ('0600001', '01101', '北海道', '札幌市中央区', '北一条西', '', '', '0'),
    ('4600008', '23106', '愛知県', '名古屋市中区', '栄', '', '', '0'),
    ('8100001', '40133', '福岡県', '福岡市中央区', '天神', '', '', '0'),
    ('9800811', '04101', '宮城県', '仙台市青葉区', '一番町', '', '', '0'),
    ('9000006', '47201', '沖縄県', '那覇市', 'おもろまち', '', '', '0');

INSERT INTO T021SortNo (PslNum, JISCD, DlvOBsCod, OfficeName, SrtNumTmnNum, SrtNumDlvStoNum, SrtNumDlvStoSrt) VALUES
    ('1000001', '13101001000', '00001', '丸の内テスト郵便局', '100', '001', '01'),
    ('1000005', '13101002000', '00001', '丸の内テスト郵便局', '100', '001', '02'),
    ('1500002', '13113001000', '00001', '丸の内テスト郵便局', '150', '002', '01'),
    ('1440041', '13111001000', '00002', '羽田空港テスト郵便局', '144', '003', '01'),
    ('5300001', '27127001000', '00001', '梅田テスト郵便局', '530', '001', '01'),
    ('0600001', '01101001000', '00001', '札幌テスト郵便局', '060', '001', '01'),
    ('4600008', '23106001000', '00001', '栄テスト郵便局', '460', '001', '01'),
    ('8100001', '40133001000', '00001', '天神テスト郵便局', '810', '001', '01'),
    ('9800811', '04101001000', '00001', '仙台テスト郵便局', '980', '001', '01'),
    ('9000006', '47201001000', '00001', '那覇テスト郵便局', '900', '001', '01');

INSERT INTO T021Office (CorCod, OBsCod, RcdAplSttYmd, RcdAplTmtYmd, OBsNme, OBsSglBytKanNme, OBsPslNum, OBsAdr,
    AllPfcCod, CtyDivWadTwnVlgCod, BigAzaPprNamCod, AzaChoumeCod, RpsTelNum, RpsFaxNum, OBsCla, SysDelFlg) VALUES
    ('001', '00001', '19900101', '99991231', '丸の内テスト郵便局', 'ﾏﾙﾉｳﾁﾃｽﾄ', '1000005', '東京都千代田区丸の内２－７－２',
     '13', '101', '002', '000', '03-0000-1001', '03-0000-1002', '1', '0'),
    ('001', '00002', '19900101', '99991231', '羽田空港テスト郵便局', 'ﾊﾈﾀﾞｸｳｺｳﾃｽﾄ', '1440041', '東京都大田区羽田空港３－３－２',
     '13', '111', '001', '000', '03-0000-2001', '03-0000-2002', '1', '0'),
    ('002', '00001', '19900101', '99991231', '梅田テスト郵便局', 'ｳﾒﾀﾞﾃｽﾄ', '5300001', '大阪府大阪市北区梅田３－２－４',
     '27', '127', '001', '000', '06-0000-3001', '06-0000-3002', '1', '0'),
    ('003', '00001', '19900101', '99991231', '札幌テスト郵便局', 'ｻｯﾎﾟﾛﾃｽﾄ', '0600001', '北海道札幌市中央区北一条西２',
     '01', '101', '001', '000', '011-000-4001', '011-000-4002', '1', '0');

INSERT INTO T021AddressKajo (AllPfcCod, CtyDivWadTwnVlgCod, BigAzaPprNamCodKjo, AzaChoumeCodKjo, RcdAplSttYmd, RcdAplTmtYmd, AllPfcNme, CtyDivWadTwnVlgNme) VALUES
    ('13', '101', '000', '000', '19900101', '99991231', '東京都', '千代田区'),
    ('13', '111', '000', '000', '19900101', '99991231', '東京都', '大田区'),
    ('27', '127', '000', '000', '19900101', '99991231', '大阪府', '大阪市北区'),
    ('01', '101', '000', '000', '19900101', '99991231', '北海道', '札幌市中央区');

INSERT INTO T021PostalZone (PslNum, InChrgCorCod, InChrgOBsCod, RcdAplSttYmd, RcdAplTmtYmd, OBsHdlCla, SysDelFlg) VALUES
    ('1000001', '001', '00001', '19900101', '99991231', '10000', '0'),
    ('1000005', '001', '00001', '19900101', '99991231', '10000', '0'),
    ('1500002', '001', '00001', '19900101', '99991231', '10000', '0'),
    ('1440041', '001', '00002', '19900101', '99991231', '10000', '0'),
    ('5300001', '002', '00001', '19900101', '99991231', '10000', '0'),
    ('0600001', '003', '00001', '19900101', '99991231', '10000', '0');

-- 送達日数：同じ都道府県は翌日の午前中、北海道・沖縄が絡むと2日後（沖縄は3日後）、ほかは翌日の午後
INSERT INTO T021DeliveryDays (FromPfcCod, ToPfcCod, DlvDayNum, ArvTimBndNme, BikNme)
SELECT f.cd, t.cd,
       CASE WHEN f.cd = t.cd THEN 1 WHEN '47' IN (f.cd, t.cd) THEN 3 WHEN '01' IN (f.cd, t.cd) THEN 2 ELSE 1 END,
       CASE WHEN f.cd = t.cd THEN '午前中' ELSE '午後' END,
       ''
  FROM (VALUES ('01'), ('04'), ('13'), ('23'), ('27'), ('40'), ('47')) AS f(cd)
 CROSS JOIN (VALUES ('01'), ('04'), ('13'), ('23'), ('27'), ('40'), ('47')) AS t(cd);

INSERT INTO T021Airport (UtlMapIds, AirPrtNme, AirPrtLggAcePleNme, AirPrtPslNum, AirPrtOBsCod, sort_no) VALUES
    ('HND1', '羽田空港　第１ターミナル', '第１旅客ターミナル　手荷物カウンター', '1440041', '00002', 1),
    ('HND2', '羽田空港　第２ターミナル', '第２旅客ターミナル　手荷物カウンター', '1440041', '00002', 2);

-- ゆうパックのサイズ（01 通常 02 チルド 03 冷凍）
INSERT INTO T050YpkSiz (siz_kbn, siz_cd, siz_nm, sort_no)
SELECT k.kbn, s.cd, s.nm, s.seq
  FROM (VALUES ('01'), ('02'), ('03')) AS k(kbn)
 CROSS JOIN (VALUES ('060', '60サイズ', 1), ('080', '80サイズ', 2), ('100', '100サイズ', 3), ('120', '120サイズ', 4),
                    ('140', '140サイズ', 5), ('160', '160サイズ', 6), ('170', '170サイズ', 7)) AS s(cd, nm, seq)
 WHERE k.kbn = '01' OR s.seq <= 4;

-- ============================================================================================
-- その他
-- ============================================================================================
INSERT INTO T070VerInf (ver_kbn, table_name_jp, update_ver) VALUES
    ('01', '郵便番号マスタ', '2024.04'),
    ('01', '郵便局マスタ', '2024.04'),
    ('02', '料金マスタ', '2024.04');

INSERT INTO T070MstDefInpOupDbs (filter_sbt, field_nm, field_janm, field_type, field_size_sys, order_no) VALUES
    (1, 'todoke_kokyaku_zip', 'お届け先郵便番号', '01', 8, 1),
    (1, 'todoke_kokyaku_adr1', 'お届け先住所１', '01', 100, 2),
    (1, 'todoke_kokyaku1_nm', 'お届け先名称１', '01', 100, 3),
    (1, 'haisoyoteidd_ymd', '発送予定日', '03', 8, 4);

-- ============================================================================================
-- 共用しない持ち方（login_group_id が空白）の顧客・届け先グループ・商品・セット商品（上の行の写し）
-- ============================================================================================
INSERT INTO T070CliMst
SELECT com_member_id, com_pc_id, ' ', login_user_id, kokyaku_long_seq + 10,
       kokyaku_goirai_sbt, kokyaku_otodoke_sbt, kokyaku_syuka_sbt, kokyaku_key_cd, kokyaku1_nm, kokyaku2_nm,
       kokyakukana1_kn, kokyakukana2_kn, keisho_kbn, kokyaku_zip, kokyaku_adr1, kokyaku_adr2, kokyaku_adr3, kokyaku_tel,
       kokyaku_jis, mail1_adr, mail1_sbt, mail2_adr, todokehagaki_kbn, todokemail_kbn, niokurishiji_kbn, haitatsumail_kbn,
       saihaitatsumail_kbn, kyokudomemail_kbn, kyokudome_kbn, yubin_sbt, horei_sbt, motochaku_sbt, daibiki_sbt, print_no,
       haitatsujikan_kbn, syukajikan_kbn, kiji1, kiji2, kokyaku_biko01, kokyaku_biko02, kokyaku_biko03, kokyaku_biko04,
       kokyaku_biko05, kokyaku_biko06, kokyaku_biko07, kokyaku_biko08, kokyaku_biko09, kokyaku_biko10,
       saki_com_member_id, saki_com_pc_id, saki_login_user_id
  FROM T070CliMst WHERE login_group_id = '001';

INSERT INTO T070GrpDlivryPlcMst (com_member_id, com_pc_id, login_group_id, login_user_id, todoke_group_cd, kokyaku_long_cd, todoke_group_nm, del_kbn)
SELECT com_member_id, com_pc_id, ' ', login_user_id, todoke_group_cd, kokyaku_long_cd + 10, todoke_group_nm, del_kbn
  FROM T070GrpDlivryPlcMst WHERE login_group_id = '001';

INSERT INTO T070PdtMst
SELECT com_member_id, com_pc_id, ' ', login_user_id, shohin_cd, shohin_nm, shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn,
       shohin_biko01, shohin_biko02, shohin_biko03, shohin_biko04, shohin_biko05, shohin_biko06, shohin_biko07, shohin_biko08,
       shohin_biko09, shohin_biko10, size_kbn, horei_sbt, kakitome_security_sbt, over_25kg_kbn, waremono_kbn, namamono_kbn,
       binrui_kbn, sakasama_ng_kbn, shitadumi_ng_kbn, saki_commember_id, saki_pc_id, saki_login_user_id
  FROM T070PdtMst WHERE login_group_id = '001';

INSERT INTO T070GrpPdtMst
SELECT com_member_id, com_pc_id, ' ', login_user_id, setshohin_cd, meisai_no, setshohin_nm, shohin_cd, shohin_nm,
       shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn
  FROM T070GrpPdtMst WHERE login_group_id = '001';
