-- 50_dialogs seed: お届け先履歴検索（SubTodokesakiForm）が一覧する、試験会員 '001'（PC '001'・グループ '001'・ユーザー 'usr'）の
-- 過去の発送予定（見出しの3表。明細は持たない）。同じお届け先への2件は一覧で1件にまとまり、削除済み（del_kbn '1'）の1件は一覧に出ない。
-- 管理番号は会員ID＋'0000'＋12桁。採番（T070Numbering '001'）が 1 から振る番号と重ならないよう 9 で始まる番号にする。
-- 顧客・商品・セット商品・届け先グループ・記事・郵便局・郵便番号の一覧は 30_master のデータを使う。

INSERT INTO T070DpcPlnTrxHer_1 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no,
        todoke_kokyaku_key_cd, todoke_kokyaku_zip, todoke_kokyaku_adr1, todoke_kokyaku_adr2, todoke_kokyaku_adr3,
        todoke_kokyaku1_nm, todoke_kokyaku2_nm, todoke_keisho_kbn, todoke_kokyaku_tel, todoke_mail1_adr,
        todoke_kyokudome_kbn, todoke_kyokudome_shiten_nm, todoke_kyokudomemail_kbn, todoke_haitatsumail_kbn, todoke_saihaitatsumail_kbn)
VALUES
    ('001', '001', '001', 'usr', '001     0000900000000001', '1', '1',
     '', '5300001', '大阪府大阪市北区梅田', '１－１－１', '', '梅田　一郎', '', '1', '06-1111-2222', '', '0', '', '0', '0', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000002', '1', '1',
     '', '5300001', '大阪府大阪市北区梅田', '１－１－１', '', '梅田　一郎', '', '1', '06-1111-2222', '', '0', '', '0', '0', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000003', '1', '1',
     '', '0600001', '北海道札幌市中央区北一条西', '２－２', '札幌ビル３階', '札幌商会', '営業部', '2', '011-222-3333', '', '1', '札幌テスト郵便局', '1', '0', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000004', '1', '1',
     '', '8100001', '福岡県福岡市中央区天神', '３－３', '', '削除　済子', '', '1', '092-333-4444', '', '0', '', '0', '0', '0');

INSERT INTO T070DpcPlnTrxHer_2 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no)
VALUES
    ('001', '001', '001', 'usr', '001     0000900000000001', '1', '1'),
    ('001', '001', '001', 'usr', '001     0000900000000002', '1', '1'),
    ('001', '001', '001', 'usr', '001     0000900000000003', '1', '1'),
    ('001', '001', '001', 'usr', '001     0000900000000004', '1', '1');

INSERT INTO T070DpcPlnTrxHer_3 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no, input_kbn, del_kbn)
VALUES
    ('001', '001', '001', 'usr', '001     0000900000000001', '1', '1', '1', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000002', '1', '1', '1', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000003', '1', '1', '3', '0'),
    ('001', '001', '001', 'usr', '001     0000900000000004', '1', '1', '1', '1');
