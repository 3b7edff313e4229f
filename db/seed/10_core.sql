-- 10_core: 会員区分辞書のシード（MainForm が設定する会員 '001     '・PC '001 '、動作区分 env_kbn '1'＝本番以外）
INSERT INTO T070MemberDic (
    com_member_id, com_pc_id, apl_stt_ymd, apl_tmt_ymd,
    pc_discrm_cd, com_member_nm, com_pc_nm, trd_stop_kbn, platform_id, db_sbt, env_kbn,
    acd_status_lbk_xst, tel_dic_use_kbn, mlt_add_mode_kbn, cst_xst, cst_biko,
    FrzUtlPbyFlg, ReservOptUtlPbyFlg, QRCodePriChrUtlPbyFlg, NumWthYuhMalUtlPbyFlg,
    LblLyoutrFncUtlPbyFlg, ReservLnkageUtlPbyFlg, FixLnkageUtlPbyFlg
) VALUES (
    '001     ', '001 ', 19900101, 99991231,
    '', '試験会員', '試験PC', '0', '01', '1', '1',
    '0', '1', '0', '0', '',
    '1', '1', '1', '1',
    '1', '1', '1'
);
