Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 発送予定入力データ（ヘッダー）クラス
    ''' </summary>
    ''' <remarks>
    ''' One shipment record is kept in three head tables with the same key (com_member_id, com_pc_id,
    ''' login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no): T070DpcPlnTrxHer_1 (sender,
    ''' recipient, requester), T070DpcPlnTrxHer_2 (pickup, parcel, destination member) and
    ''' T070DpcPlnTrxHer_3 (freight, COD, dates, state). Its product lines are in T070DpcPlnTrxBDw.
    ''' </remarks>
    Public Class T070DpcPlnTrxHer

        ''' <summary>
        ''' 発送予定入力データ（ヘッダーと明細）
        ''' </summary>
        Public Structure T070DpcPlnTrxData
            ''' <summary>ヘッダー</summary>
            Public Head As HeadRow
            ''' <summary>明細（T070DpcPlnTrxBDw の一覧）</summary>
            Public Detail As ArrayList
        End Structure

        ''' <summary>
        ''' ヘッダー行（全項目を文字列で保持する。数値項目も画面の文字列のまま）
        ''' </summary>
        Public Structure HeadRow
            ' --- キー（3テーブル共通）
            Public com_member_id As String
            ''' <summary>
            ''' The seven key fields, com_member_id through meisai_eda_no, are in no HEADn_COLUMNS
            ''' list. InsertHead writes them first in every insert, and UpdateHead binds them only
            ''' in the WHERE built by KeyCondition, so an update can never change a record's key.
            ''' </summary>
            Public com_pc_id As String
            Public login_group_id As String
            Public login_user_id As String
            Public kanri_no As String
            Public meisai_no As String
            Public meisai_eda_no As String
            ' --- T070DpcPlnTrxHer_1
            Public syuyaku_kanri_no As String
            ''' <summary>
            ''' The fields from syuyaku_kanri_no to goirai_mailriyo_kbn go to T070DpcPlnTrxHer_1
            ''' through HEAD1_COLUMNS. FieldValue finds each one with GetField, which needs an exact
            ''' name match, so a field renamed here but not in the list (or the reverse) makes the
            ''' lookup return Nothing and the insert or update throw.
            ''' </summary>
            Public moto_commember_id As String
            Public moto_pc_id As String
            Public moto_login_group_id As String
            Public moto_login_user_id As String
            Public moto_login_group_nm As String
            Public moto_login_user_nm As String
            Public moto_zip As String
            Public moto_tel As String
            Public moto_jis As String
            Public moto_adr_banchi As String
            Public moto_adr_gou As String
            Public moto_adr_biru As String
            Public template_no As String
            Public todoke_group_cd As String
            Public todoke_group_bat_no As String
            Public syori_no As String
            Public okyakusama_kanri_no As String
            Public tsuiseki_no As String
            Public daihyo_tsuiseki_no As String
            Public uketsuke_ymd As String
            Public haisoyoteidd_ymd As String
            Public haisoyoteitime_kbn As String
            Public hassou_ymd As String
            Public syukka_kigen_ymd As String
            Public tochaku_kigen_ymd As String
            Public yubin_sbt As String
            Public horei_sbt As String
            Public motochaku_sbt As String
            Public daibiki_sbt As String
            Public kakitome_security_sbt As String
            Public haitatsu_zon_shiteiyubin_sbt As String
            Public print_no As String
            Public todoke_kokyaku_key_cd As String
            Public todoke_kokyaku_zip As String
            Public todoke_kokyaku_adr1 As String
            Public todoke_kokyaku_adr2 As String
            Public todoke_kokyaku_adr3 As String
            Public todoke_kokyaku1_nm As String
            Public todoke_kokyaku2_nm As String
            Public todoke_kokyakukana1_kn As String
            Public todoke_kokyakukana2_kn As String
            Public todoke_keisho_kbn As String
            Public todoke_kokyaku_tel As String
            Public todoke_mail1_adr As String
            Public todoke_mail1_sbt As String
            Public todoke_mail2_adr As String
            Public todoke_mail2_sbt As String
            Public todoke_kyokudome_kbn As String
            Public todoke_kyokudome_zip As String
            Public todoke_kyokudome_shiten_nm As String
            Public todoke_kyokudome_adr As String
            Public todoke_kyokudomemail_kbn As String
            Public todoke_haitatsumail_kbn As String
            Public todoke_saihaitatsumail_kbn As String
            Public todoke_kokyaku_jis As String
            Public todoke_customerbar_cd As String
            Public goirai_kokyaku_key_cd As String
            Public goirai_riyo_doitsu_kbn As String
            Public goirai_syuka_doitsu_kbn As String
            Public goirai_kokyaku_zip As String
            Public goirai_kokyaku_adr1 As String
            Public goirai_kokyaku_adr2 As String
            Public goirai_kokyaku_adr3 As String
            Public goirai_kokyaku1_nm As String
            Public goirai_kokyaku2_nm As String
            Public goirai_kokyakukana1_kn As String
            Public goirai_kokyakukana2_kn As String
            Public goirai_keisho_kbn As String
            Public goirai_kokyaku_tel As String
            Public goirai_mail1_adr As String
            Public goirai_mail1_sbt As String
            Public goirai_mail2_adr As String
            Public goirai_mail2_sbt As String
            Public goirai_niokurishiji_kbn As String
            Public goirai_todokemail_kbn As String
            Public goirai_todokehagaki_kbn As String
            Public goirai_kokyaku_jis As String
            Public goirai_customerbar_cd As String
            Public goirai_mailriyo_kbn As String
            ' --- T070DpcPlnTrxHer_2
            Public syuka_kokyaku_key_cd As String
            ''' <summary>
            ''' The fields from syuka_kokyaku_key_cd to saki_okuri_inf_mail_adr belong to
            ''' T070DpcPlnTrxHer_2 through HEAD2_COLUMNS. Numeric ones such as shohin_jyuryo_amn,
            ''' nimotsu_amn and sou_kosu still hold text here, and ValueExpression converts them
            ''' only inside the SQL.
            ''' </summary>
            Public syuka_renkei_kbn As String
            Public lin_shop_cop_cd As String
            Public syuka_iraisaki_tensho_cd As String
            Public lin_shop_nm As String
            Public syuka_kokyaku_zip As String
            Public syuka_kokyaku_adr1 As String
            Public syuka_kokyaku_adr2 As String
            Public syuka_kokyaku_adr3 As String
            Public syuka_kokyaku1_nm As String
            Public syuka_kokyaku2_nm As String
            Public syuka_kokyakukana1_kn As String
            Public syuka_kokyakukana2_kn As String
            Public syuka_keisho_kbn As String
            Public syuka_kokyaku_tel As String
            Public syuka_kokyaku_jis As String
            Public jyuchu_no As String
            Public waremono_kbn As String
            Public namamono_kbn As String
            Public binrui_kbn As String
            Public sakasama_ng_kbn As String
            Public shitadumi_ng_kbn As String
            Public size_kbn As String
            Public shohin_jyuryo_amn As String
            Public shikii_jyuryo As String
            Public over_25kg_kbn As String
            Public nimotsu_amn As String
            Public songaiyosyo_amn As String
            Public haitatsushitei_sbt As String
            Public haitatsushitei_ymd As String
            Public haitatsushitei_yobi_sbt As String
            Public haitatsushitei_zon_kbn As String
            Public sashidashi_kbn As String
            Public yupack_oufukuwari_kbn As String
            Public yupack_suryowari_kbn As String
            Public yupack_fukusuwari_kbn As String
            Public yupack_doitsuwari_kbn As String
            Public yupack_seisakuwari_kbn As String
            Public setshohin_cd As String
            Public setshohin_kbn As String
            Public sou_kosu As String
            Public yuso_kosu As String
            Public yuso_kosu_eda_no As String
            Public yuso_kosu_syuyaku_no As String
            Public kiji1_nm As String
            Public kiji2_nm As String
            Public free_biko01 As String
            Public free_biko02 As String
            Public free_biko03 As String
            Public free_biko04 As String
            Public free_biko05 As String
            Public free_biko06 As String
            Public free_biko07 As String
            Public free_biko08 As String
            Public free_biko09 As String
            Public free_biko10 As String
            Public kukoriyo_kbn As String
            Public kuko_delvrydaynumutlmapIds As String
            Public kuko_delvrydaynumpslnum As String
            Public kuko_delvrydaynumobscod As String
            Public kokusya_nm As String
            Public riyobin_nm As String
            Public leisure_kbn As String
            Public play_ymd As String
            Public play_hh As String
            Public club_honsu As String
            Public fukurosyuka_ymd As String
            Public okurijyo_place_kbn As String
            Public saki_com_member_id As String
            Public saki_com_pc_id As String
            Public saki_login_group_id As String
            Public saki_login_user_id As String
            Public saki_login_group_nm As String
            Public saki_login_user_nm As String
            Public saki_zip As String
            Public saki_tel As String
            Public saki_jis As String
            Public saki_adr_banchi As String
            Public saki_adr_gou As String
            Public saki_adr_biru As String
            Public saki_okuri_inf_kbn As String
            Public saki_okuri_inf_mail_adr As String
            ' --- T070DpcPlnTrxHer_3
            Public syuka_kibou_kbn As String
            ''' <summary>
            ''' The fields from syuka_kibou_kbn to field_yobi10 belong to T070DpcPlnTrxHer_3 through
            ''' HEAD3_COLUMNS. The twelve freight amounts in UNCHIN_COLUMNS (unchin_amn,
            ''' kihonryokin_amn, ryosyu_amn and the rest) are left out when UpdateHeadData_3 gets
            ''' argUnchinUpdate False. Other amounts such as kakitome_amn, shizai_amn and
            ''' sokutatsushitei_amn are rewritten on both paths.
            ''' </summary>
            Public syuka_ymd As String
            Public syuka_zon_kbn As String
            Public shiten_renkei_kbn As String
            Public daibiki_shinadai_kingaku As String
            Public daibiki_shinashohizei_kingaku As String
            Public daibiki_shinakazei_kingaku As String
            Public daibiki_shinainshizei_kingaku As String
            Public daibiki_shinasokin_amn As String
            Public daibiki_shinasokin_kingaku As String
            Public daibiki_matome_kbn As String
            Public hikikaekin_syuyaku_kbn As String
            Public daibiki_sokin_kbn As String
            Public unchin_amn As String
            Public fukurounchin_amn As String
            Public kihonryokin_amn As String
            Public warimashi_amn As String
            Public sokutatsushitei_amn As String
            Public horei_amn As String
            Public waribiki_amn As String
            Public yuubinsyokei_amn As String
            Public kakitome_amn As String
            Public shizai_amn As String
            Public daibiki_hikikae_amn As String
            Public chosei_amn As String
            Public sonota_amn As String
            Public unchinshohizei_amn As String
            Public ryosyu_amn As String
            Public tomeoki_kikan As String
            Public zip_error_kbn As String
            Public comgyoshu_kbn As String
            Public kamotsushohin_cd As String
            Public tokushuyuso_kbn As String
            Public shiwake_no As String
            Public haiten_cd As String
            Public jigyoshoshishobako_kbn As String
            Public chakuunchin_cd As String
            Public shiharai_kbn As String
            Public tokuryokin_sbt As String
            Public ryokin_taikei_kbn As String
            Public ryokin_sizeorjyuryo As String
            Public ryokin_calc_kbn As String
            Public ryokin_calc_error_kbn As String
            Public shohizei_bear_kbn As String
            Public shohizei_calc_kbn As String
            Public hikikaekin_calc_sbt As String
            Public sashidashi_zip As String
            Public sashidashi_ken_jis As String
            Public sashidashi_shiku_jis As String
            Public chitai_kbn As String
            Public kofu_sbt As String
            Public kanyusya_nm As String
            Public furikae_account As String
            Public sogo_account As String
            Public matome_sokin_amn As String
            Public matome_sokin_kingaku As String
            Public matome_kakikomi_ymd As String
            Public matome_nyukin_ymd As String
            Public matome_keiri_ymd As String
            Public matome_kessai_sbt As String
            Public torikomi_ymd As String
            Public saki_renkeijushin_ymd As String
            Public syuyaku_ymd As String
            Public saki_renkeisoshin_ymd As String
            Public okuriprint_ymd As String
            Public hikaeprint_ymd As String
            Public yoyakumake_ymd As String
            Public khikiukemake_ymd As String
            Public tsuiseki_no_ymd As String
            Public unchincalc_ymd As String
            Public todoke_mailmake_ymd As String
            Public goirai_mailsoshin_ymd As String
            Public sashidashiprint_ymd As String
            Public juryosyoprint_ymd As String
            Public juryosyo_id As String
            Public oguchifdmake_ymd As String
            Public okuripreprint_ymd As String
            Public khikiuke_sagyo_ymd As String
            Public haikan_sagyo_ymd As String
            Public jiko_sagyo_ymd As String
            Public daibikisokin_sagyo_ymd As String
            Public hai_statussyuyaku_cd As String
            Public hai_statusmeisai_cd As String
            Public syukkamotosaki_kbn As String
            Public input_kbn As String
            Public input_hojo_kbn As String
            Public unchin_siyo_kbn As String
            Public yumail_spsiyo_kbn As String
            Public trans_sokosu_suryo As String
            Public trans_fukusuko_suryo As String
            Public trans_daibiki_shinadai_kingaku As String
            Public trans_daibiki_shinashohizei_kingaku As String
            Public trans_kamotsu_amn As String
            Public trans_shohin_jyuryo As String
            Public trans_shikii_jyuryo As String
            Public trans_songaiyosyo_amn As String
            ''' <summary>
            ''' UpdateDelKbn sets this column to '1' directly in T070DpcPlnTrxHer_3 without reading
            ''' this field, and only that table has the flag. GetHeadData does not filter on it, so
            ''' leaving out deleted records is up to argWhere.
            ''' </summary>
            Public del_kbn As String
            Public toroku_ymd As String
            Public koshin_ymd As String
            Public koshin_login_group_id As String
            Public koshin_login_user_id As String
            Public yoyaku_shikibetsu_cd As String
            Public cvs_hanbetsu_cd As String
            Public cvs_gyosya_cd As String
            Public cvs_cvs_cd As String
            Public cvs_cvs_nm As String
            Public cvs_tenpo_cd As String
            Public cvs_tenpo_nm As String
            Public cvs_ninsho_no As String
            Public matome_shinadai_kingaku As String
            Public matome_shinashohizei_kingaku As String
            Public matome_shinainshizei_kingaku As String
            Public matome_shinakazei_kingaku As String
            Public field_yobi01 As String
            Public field_yobi02 As String
            Public field_yobi03 As String
            Public field_yobi04 As String
            Public field_yobi05 As String
            Public field_yobi06 As String
            Public field_yobi07 As String
            Public field_yobi08 As String
            Public field_yobi09 As String
            Public field_yobi10 As String
        End Structure

#Region "列定義"
        ''' <summary>3テーブル共通のキー列</summary>
        Private Shared ReadOnly KEY_COLUMNS As String() = { _
            "com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", "meisai_eda_no"}

        ''' <summary>キー列のうち、コードが空白で埋めて持つ列（比較は末尾の空白を除いて行う）</summary>
        Private Shared ReadOnly PADDED_KEY_COLUMNS As String() = { _
            "com_member_id", "com_pc_id", "login_group_id", "login_user_id"}

        ''' <summary>T070DpcPlnTrxHer_1 の列（キー以外）</summary>
        Private Shared ReadOnly HEAD1_COLUMNS As String() = { _
            "syuyaku_kanri_no", "moto_commember_id", "moto_pc_id", "moto_login_group_id", _
            "moto_login_user_id", "moto_login_group_nm", "moto_login_user_nm", "moto_zip", "moto_tel", _
            "moto_jis", "moto_adr_banchi", "moto_adr_gou", "moto_adr_biru", "template_no", "todoke_group_cd", _
            "todoke_group_bat_no", "syori_no", "okyakusama_kanri_no", "tsuiseki_no", "daihyo_tsuiseki_no", _
            "uketsuke_ymd", "haisoyoteidd_ymd", "haisoyoteitime_kbn", "hassou_ymd", "syukka_kigen_ymd", _
            "tochaku_kigen_ymd", "yubin_sbt", "horei_sbt", "motochaku_sbt", "daibiki_sbt", _
            "kakitome_security_sbt", "haitatsu_zon_shiteiyubin_sbt", "print_no", "todoke_kokyaku_key_cd", _
            "todoke_kokyaku_zip", "todoke_kokyaku_adr1", "todoke_kokyaku_adr2", "todoke_kokyaku_adr3", _
            "todoke_kokyaku1_nm", "todoke_kokyaku2_nm", "todoke_kokyakukana1_kn", "todoke_kokyakukana2_kn", _
            "todoke_keisho_kbn", "todoke_kokyaku_tel", "todoke_mail1_adr", "todoke_mail1_sbt", _
            "todoke_mail2_adr", "todoke_mail2_sbt", "todoke_kyokudome_kbn", "todoke_kyokudome_zip", _
            "todoke_kyokudome_shiten_nm", "todoke_kyokudome_adr", "todoke_kyokudomemail_kbn", _
            "todoke_haitatsumail_kbn", "todoke_saihaitatsumail_kbn", "todoke_kokyaku_jis", _
            "todoke_customerbar_cd", "goirai_kokyaku_key_cd", "goirai_riyo_doitsu_kbn", _
            "goirai_syuka_doitsu_kbn", "goirai_kokyaku_zip", "goirai_kokyaku_adr1", "goirai_kokyaku_adr2", _
            "goirai_kokyaku_adr3", "goirai_kokyaku1_nm", "goirai_kokyaku2_nm", "goirai_kokyakukana1_kn", _
            "goirai_kokyakukana2_kn", "goirai_keisho_kbn", "goirai_kokyaku_tel", "goirai_mail1_adr", _
            "goirai_mail1_sbt", "goirai_mail2_adr", "goirai_mail2_sbt", "goirai_niokurishiji_kbn", _
            "goirai_todokemail_kbn", "goirai_todokehagaki_kbn", "goirai_kokyaku_jis", _
            "goirai_customerbar_cd", "goirai_mailriyo_kbn"}

        ''' <summary>T070DpcPlnTrxHer_2 の列（キー以外）</summary>
        Private Shared ReadOnly HEAD2_COLUMNS As String() = { _
            "syuka_kokyaku_key_cd", "syuka_renkei_kbn", "lin_shop_cop_cd", "syuka_iraisaki_tensho_cd", _
            "lin_shop_nm", "syuka_kokyaku_zip", "syuka_kokyaku_adr1", "syuka_kokyaku_adr2", _
            "syuka_kokyaku_adr3", "syuka_kokyaku1_nm", "syuka_kokyaku2_nm", "syuka_kokyakukana1_kn", _
            "syuka_kokyakukana2_kn", "syuka_keisho_kbn", "syuka_kokyaku_tel", "syuka_kokyaku_jis", _
            "jyuchu_no", "waremono_kbn", "namamono_kbn", "binrui_kbn", "sakasama_ng_kbn", "shitadumi_ng_kbn", _
            "size_kbn", "shohin_jyuryo_amn", "shikii_jyuryo", "over_25kg_kbn", "nimotsu_amn", _
            "songaiyosyo_amn", "haitatsushitei_sbt", "haitatsushitei_ymd", "haitatsushitei_yobi_sbt", _
            "haitatsushitei_zon_kbn", "sashidashi_kbn", "yupack_oufukuwari_kbn", "yupack_suryowari_kbn", _
            "yupack_fukusuwari_kbn", "yupack_doitsuwari_kbn", "yupack_seisakuwari_kbn", "setshohin_cd", _
            "setshohin_kbn", "sou_kosu", "yuso_kosu", "yuso_kosu_eda_no", "yuso_kosu_syuyaku_no", "kiji1_nm", _
            "kiji2_nm", "free_biko01", "free_biko02", "free_biko03", "free_biko04", "free_biko05", _
            "free_biko06", "free_biko07", "free_biko08", "free_biko09", "free_biko10", "kukoriyo_kbn", _
            "kuko_delvrydaynumutlmapIds", "kuko_delvrydaynumpslnum", "kuko_delvrydaynumobscod", "kokusya_nm", _
            "riyobin_nm", "leisure_kbn", "play_ymd", "play_hh", "club_honsu", "fukurosyuka_ymd", _
            "okurijyo_place_kbn", "saki_com_member_id", "saki_com_pc_id", "saki_login_group_id", _
            "saki_login_user_id", "saki_login_group_nm", "saki_login_user_nm", "saki_zip", "saki_tel", _
            "saki_jis", "saki_adr_banchi", "saki_adr_gou", "saki_adr_biru", "saki_okuri_inf_kbn", _
            "saki_okuri_inf_mail_adr"}

        ''' <summary>T070DpcPlnTrxHer_3 の列（キー以外）</summary>
        Private Shared ReadOnly HEAD3_COLUMNS As String() = { _
            "syuka_kibou_kbn", "syuka_ymd", "syuka_zon_kbn", "shiten_renkei_kbn", "daibiki_shinadai_kingaku", _
            "daibiki_shinashohizei_kingaku", "daibiki_shinakazei_kingaku", "daibiki_shinainshizei_kingaku", _
            "daibiki_shinasokin_amn", "daibiki_shinasokin_kingaku", "daibiki_matome_kbn", _
            "hikikaekin_syuyaku_kbn", "daibiki_sokin_kbn", "unchin_amn", "fukurounchin_amn", _
            "kihonryokin_amn", "warimashi_amn", "sokutatsushitei_amn", "horei_amn", "waribiki_amn", _
            "yuubinsyokei_amn", "kakitome_amn", "shizai_amn", "daibiki_hikikae_amn", "chosei_amn", _
            "sonota_amn", "unchinshohizei_amn", "ryosyu_amn", "tomeoki_kikan", "zip_error_kbn", _
            "comgyoshu_kbn", "kamotsushohin_cd", "tokushuyuso_kbn", "shiwake_no", "haiten_cd", _
            "jigyoshoshishobako_kbn", "chakuunchin_cd", "shiharai_kbn", "tokuryokin_sbt", _
            "ryokin_taikei_kbn", "ryokin_sizeorjyuryo", "ryokin_calc_kbn", "ryokin_calc_error_kbn", _
            "shohizei_bear_kbn", "shohizei_calc_kbn", "hikikaekin_calc_sbt", "sashidashi_zip", _
            "sashidashi_ken_jis", "sashidashi_shiku_jis", "chitai_kbn", "kofu_sbt", "kanyusya_nm", _
            "furikae_account", "sogo_account", "matome_sokin_amn", "matome_sokin_kingaku", _
            "matome_kakikomi_ymd", "matome_nyukin_ymd", "matome_keiri_ymd", "matome_kessai_sbt", _
            "torikomi_ymd", "saki_renkeijushin_ymd", "syuyaku_ymd", "saki_renkeisoshin_ymd", _
            "okuriprint_ymd", "hikaeprint_ymd", "yoyakumake_ymd", "khikiukemake_ymd", "tsuiseki_no_ymd", _
            "unchincalc_ymd", "todoke_mailmake_ymd", "goirai_mailsoshin_ymd", "sashidashiprint_ymd", _
            "juryosyoprint_ymd", "juryosyo_id", "oguchifdmake_ymd", "okuripreprint_ymd", _
            "khikiuke_sagyo_ymd", "haikan_sagyo_ymd", "jiko_sagyo_ymd", "daibikisokin_sagyo_ymd", _
            "hai_statussyuyaku_cd", "hai_statusmeisai_cd", "syukkamotosaki_kbn", "input_kbn", _
            "input_hojo_kbn", "unchin_siyo_kbn", "yumail_spsiyo_kbn", "trans_sokosu_suryo", _
            "trans_fukusuko_suryo", "trans_daibiki_shinadai_kingaku", "trans_daibiki_shinashohizei_kingaku", _
            "trans_kamotsu_amn", "trans_shohin_jyuryo", "trans_shikii_jyuryo", "trans_songaiyosyo_amn", _
            "del_kbn", "toroku_ymd", "koshin_ymd", "koshin_login_group_id", "koshin_login_user_id", _
            "yoyaku_shikibetsu_cd", "cvs_hanbetsu_cd", "cvs_gyosya_cd", "cvs_cvs_cd", "cvs_cvs_nm", _
            "cvs_tenpo_cd", "cvs_tenpo_nm", "cvs_ninsho_no", "matome_shinadai_kingaku", _
            "matome_shinashohizei_kingaku", "matome_shinainshizei_kingaku", "matome_shinakazei_kingaku", _
            "field_yobi01", "field_yobi02", "field_yobi03", "field_yobi04", "field_yobi05", "field_yobi06", _
            "field_yobi07", "field_yobi08", "field_yobi09", "field_yobi10"}

        ''' <summary>数値の列（空文字列は NULL として書く）</summary>
        Private Shared ReadOnly NUMERIC_COLUMNS As String() = { _
            "chosei_amn", "daibiki_hikikae_amn", "daibiki_shinadai_kingaku", "daibiki_shinainshizei_kingaku", _
            "daibiki_shinakazei_kingaku", "daibiki_shinashohizei_kingaku", "daibiki_shinasokin_amn", _
            "daibiki_shinasokin_kingaku", "fukurounchin_amn", "horei_amn", "kakitome_amn", "kihonryokin_amn", _
            "matome_shinadai_kingaku", "matome_shinainshizei_kingaku", "matome_shinakazei_kingaku", _
            "matome_shinashohizei_kingaku", "matome_sokin_amn", "matome_sokin_kingaku", "nimotsu_amn", _
            "ryokin_sizeorjyuryo", "ryosyu_amn", "shikii_jyuryo", "shizai_amn", "shohin_jyuryo", _
            "shohin_jyuryo_amn", "shohin_kingaku", "shohin_suryo", "shohin_tanka", "sokutatsushitei_amn", _
            "songaiyosyo_amn", "sonota_amn", "sou_kosu", "syori_no", "template_no", "tomeoki_kikan", _
            "trans_daibiki_shinadai_kingaku", "trans_daibiki_shinashohizei_kingaku", "trans_fukusuko_suryo", _
            "trans_kamotsu_amn", "trans_shikii_jyuryo", "trans_shohin_jyuryo", "trans_sokosu_suryo", _
            "trans_songaiyosyo_amn", "unchin_amn", "unchinshohizei_amn", "waribiki_amn", "warimashi_amn", _
            "yuso_kosu", "yuubinsyokei_amn"}

        ''' <summary>運賃の列（UpdateHeadData_3 で運賃更新なしの時は書かない）</summary>
        Private Shared ReadOnly UNCHIN_COLUMNS As String() = { _
            "unchin_amn", "fukurounchin_amn", "kihonryokin_amn", "warimashi_amn", "horei_amn", "waribiki_amn", _
            "yuubinsyokei_amn", "daibiki_hikikae_amn", "chosei_amn", "sonota_amn", "unchinshohizei_amn", "ryosyu_amn"}

        ''' <summary>T070DpcPlnTrxBDw の列</summary>
        Private Shared ReadOnly DETAIL_COLUMNS As String() = { _
            "com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", _
            "syuyaku_kanri_no", "shohin_cd", "shohin_nm", "shohin_suryo", "shohin_jyuryo", "shohin_tanka", _
            "shohin_kingaku", "tax_rate_kbn", "shohin_biko01", "shohin_biko02", "shohin_biko03", _
            "shohin_biko04", "shohin_biko05", "shohin_biko06", "shohin_biko07", "shohin_biko08", _
            "shohin_biko09", "shohin_biko10", "torikomi_syori_kbn", "toroku_ymd", "koshin_ymd", _
            "koshin_login_group_id", "koshin_login_user_id"}
#End Region

#Region "構造体の操作"
        ''' <summary>
        ''' データが設定されていないかを判定する
        ''' </summary>
        ''' <param name="argData">発送予定入力データ</param>
        ''' <returns>True:明細がなく、ヘッダーのどの項目も設定されていない</returns>
        Public Shared Function isNothing(ByVal argData As T070DpcPlnTrxData) As Boolean
            ' Both conditions must hold. Detail must be Nothing, not merely empty, and every Head
            ' field must be Nothing, because ValueType.Equals compares field by field and an empty
            ' string does not equal Nothing. Data from CreateTransactionStructure always gets a
            ' new ArrayList, so this returns False for it even when no column matched.
            Return argData.Detail Is Nothing AndAlso argData.Head.Equals(New HeadRow)
        End Function

        ''' <summary>
        ''' 2つのデータが同じ内容かを比較する
        ''' </summary>
        ''' <param name="argData1">比較元</param>
        ''' <param name="argData2">比較先</param>
        ''' <returns>True:ヘッダーの全項目と明細の全行・全項目が等しい（Nothing と空文字列は等しいとみなす）</returns>
        Public Function CompareRow(ByVal argData1 As T070DpcPlnTrxData, ByVal argData2 As T070DpcPlnTrxData) As Boolean
            ' IsSameFields walks every public HeadRow field, so a field added to HeadRow is
            ' compared here with no further change.
            If Not IsSameFields(argData1.Head, argData2.Head) Then
                Return False
            End If

            ' A Nothing detail list counts as zero rows, so Nothing and an empty ArrayList compare
            ' as equal. Differing counts end the comparison before any line is read.
            Dim count1 As Integer = If(argData1.Detail Is Nothing, 0, argData1.Detail.Count)
            Dim count2 As Integer = If(argData2.Detail Is Nothing, 0, argData2.Detail.Count)
            If count1 <> count2 Then
                Return False
            End If
            For i As Integer = 0 To count1 - 1
                ' Lines are paired by position, so the same lines in a different order compare as
                ' unequal. Each item must be a T070DpcPlnTrxBDw, or CType throws
                ' InvalidCastException.
                If Not IsSameFields(CType(argData1.Detail(i), T070DpcPlnTrxBDw).m_Detail, _
                                    CType(argData2.Detail(i), T070DpcPlnTrxBDw).m_Detail) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' 構造体の全フィールドを文字列として比較する
        ''' </summary>
        Private Shared Function IsSameFields(ByVal argValue1 As Object, ByVal argValue2 As Object) As Boolean
            ' The fields come from the first argument's runtime type and the same FieldInfo reads
            ' the second argument, so both must be the same structure type. Each value is turned
            ' into text by DBHelper.GetString before the VB string comparison, and the first
            ' difference returns False.
            For Each field As Reflection.FieldInfo In argValue1.GetType().GetFields()
                If DBHelper.GetString(field.GetValue(argValue1)) <> DBHelper.GetString(field.GetValue(argValue2)) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' データ行から発送予定入力データを作成する
        ''' </summary>
        ''' <param name="argRow">ヘッダーの列を持つ行（無い列の項目は Nothing のまま）</param>
        ''' <returns>ヘッダーを設定し、明細を空の一覧とした発送予定入力データ</returns>
        Public Shared Function CreateTransactionStructure(ByVal argRow As DataRow) As T070DpcPlnTrxData
            Dim data As New T070DpcPlnTrxData
            ' The row is boxed so that its fields can be set by name (a ValueType variable keeps the one box;
            ' an Object variable would hand SetValue a copy).
            Dim head As ValueType = New HeadRow
            ' Only fields named like a column of the row's table are set; the rest stay Nothing.
            ' For example, a row from GetT070DpcPlnTrxHerData1 fills the seven keys and the
            ' T070DpcPlnTrxHer_1 fields and leaves every _2 and _3 field Nothing. Its primary_key
            ' column is skipped because HeadRow has no such field.
            For Each field As Reflection.FieldInfo In GetType(HeadRow).GetFields()
                If argRow.Table.Columns.Contains(field.Name) Then
                    ' SetValue writes into the single box held by head. Each value first passes
                    ' through DBHelper.GetString, so the field receives the text form of the
                    ' column value.
                    field.SetValue(head, DBHelper.GetString(argRow(field.Name)))
                End If
            Next
            ' Unboxing copies the filled values back into a HeadRow. Detail starts empty, and the
            ' caller fills it with T070DpcPlnTrxBDw items, the type InsertDetailData and
            ' CompareRow cast to.
            data.Head = CType(head, HeadRow)
            data.Detail = New ArrayList
            Return data
        End Function

        ''' <summary>
        ''' データテーブルの指定行から発送予定入力データを作成する
        ''' </summary>
        ''' <param name="argTable">ヘッダーの列を持つテーブル</param>
        ''' <param name="argIndex">行番号</param>
        Public Shared Function CreateTransactionStructure(ByVal argTable As DataTable, ByVal argIndex As Integer) As T070DpcPlnTrxData
            ' argIndex must be a valid row index; otherwise DataRowCollection throws
            ' IndexOutOfRangeException.
            Return CreateTransactionStructure(argTable.Rows(argIndex))
        End Function
#End Region

#Region "検索"
        ''' <summary>
        ''' 発送予定入力データ_1 を取得する
        ''' </summary>
        ''' <param name="dAccess">データアクセス</param>
        ''' <param name="argWhere">追加条件（"AND ..."。3テーブルの列を参照できる）</param>
        ''' <param name="argFrom">追加テーブル（",テーブル AS 別名"）</param>
        ''' <returns>T070DpcPlnTrxHer_1 の全列と primary_key（3テーブルで共通の行キー）</returns>
        Public Shared Function GetT070DpcPlnTrxHerData1(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            ' The three Get functions run the same join and differ only in which table's columns
            ' they return. With the same argWhere and argFrom they return the same records, and
            ' rows from the three results can be matched by primary_key.
            Return GetHeadData(dAccess, "T070DpcPlnTrxHer_1", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' 発送予定入力データ_2 を取得する（引数は GetT070DpcPlnTrxHerData1 と同じ）
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxHerData2(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            ' Returns the T070DpcPlnTrxHer_2 columns, keys included, plus primary_key, so its rows
            ' fit CreateTransactionStructure and UpdateDelKbn just as those of the first table do.
            Return GetHeadData(dAccess, "T070DpcPlnTrxHer_2", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' 発送予定入力データ_3 を取得する（引数は GetT070DpcPlnTrxHerData1 と同じ）
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxHerData3(ByVal dAccess As DataAccess, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Return GetHeadData(dAccess, "T070DpcPlnTrxHer_3", argWhere, argFrom)
        End Function

        ''' <summary>
        ''' 3テーブルを結合し、指定テーブルの列を取得する
        ''' </summary>
        Private Shared Function GetHeadData(ByVal dAccess As DataAccess, ByVal tableName As String, ByVal argWhere As String, ByVal argFrom As String) As DataTable
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT ")
            ' Only the chosen table's columns come back, yet all three tables are always in FROM,
            ' which is why argWhere may test columns of any of them.
            sbSQL.AppendLine("  " & tableName & ".* ")
            ' primary_key joins kanri_no, meisai_no and meisai_eda_no with '|'; for kanri_no 'K1',
            ' meisai_no 2 and meisai_eda_no 1 it reads 'K1|2|1'. The member, terminal, group and
            ' user keys are not part of it, so rows that differ only in those share one
            ' primary_key.
            sbSQL.AppendLine(" ,CONCAT(T070DpcPlnTrxHer_1.kanri_no, '|', T070DpcPlnTrxHer_1.meisai_no, '|', T070DpcPlnTrxHer_1.meisai_eda_no) AS primary_key ")
            sbSQL.AppendLine(" FROM ")
            sbSQL.AppendLine("  T070DpcPlnTrxHer_1 ")
            sbSQL.AppendLine(" ,T070DpcPlnTrxHer_2 ")
            sbSQL.AppendLine(" ,T070DpcPlnTrxHer_3 ")
            ' argFrom is inserted as raw text after the three tables, so it must be empty or begin
            ' with a comma, as in ",table AS alias". A table it adds without a matching condition
            ' in argWhere multiplies the rows.
            sbSQL.AppendLine(argFrom)
            ' 'WHERE 1 = 1' lets every key condition and argWhere start with AND. Each key column
            ' must match across all three tables, so a record missing from any one table is
            ' returned by none of the Get functions. The keys are compared here exactly, without
            ' the RTRIM that KeyCondition applies.
            sbSQL.AppendLine(" WHERE 1 = 1 ")
            For Each key As String In KEY_COLUMNS
                sbSQL.AppendLine(" AND T070DpcPlnTrxHer_1." & key & " = T070DpcPlnTrxHer_2." & key)
                sbSQL.AppendLine(" AND T070DpcPlnTrxHer_1." & key & " = T070DpcPlnTrxHer_3." & key)
            Next
            ' argWhere is raw text too and must start with AND. No parameters are set on this
            ' query, so any value it tests must be written into the text itself.
            sbSQL.AppendLine(argWhere)
            ' Sorting on the three primary_key parts gives the three Get calls the same row order
            ' when those parts are unique in the result. Rows that share them have no defined
            ' order among themselves.
            sbSQL.AppendLine(" ORDER BY T070DpcPlnTrxHer_1.kanri_no, T070DpcPlnTrxHer_1.meisai_no, T070DpcPlnTrxHer_1.meisai_eda_no ")

            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                ' Fill loads the result into tb. The Finally disposes the query whether Fill
                ' succeeds or throws, and on failure the function exits without returning tb.
                pQuery.Fill(tb)
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return tb
        End Function
#End Region

#Region "登録・更新・削除"
        ''' <summary>
        ''' 発送予定入力データ_1 に登録する
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="argHead">ヘッダー</param>
        Public Sub InsertHeadData_1(ByVal dAccess As DataAccess, ByVal argHead As HeadRow)
            ' Each of the three insert methods writes the seven keys plus its own table's columns.
            ' All three are needed for one record, because GetHeadData joins the three tables and
            ' drops a record that any of them lacks. A failure between calls leaves the earlier
            ' inserts in place unless the caller's transaction is rolled back.
            InsertHead(dAccess, "T070DpcPlnTrxHer_1", HEAD1_COLUMNS, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_2 に登録する
        ''' </summary>
        Public Sub InsertHeadData_2(ByVal dAccess As DataAccess, ByVal argHead As HeadRow)
            InsertHead(dAccess, "T070DpcPlnTrxHer_2", HEAD2_COLUMNS, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_3 に登録する
        ''' </summary>
        Public Sub InsertHeadData_3(ByVal dAccess As DataAccess, ByVal argHead As HeadRow)
            InsertHead(dAccess, "T070DpcPlnTrxHer_3", HEAD3_COLUMNS, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_1 を更新する（キーはヘッダーのキー項目）
        ''' </summary>
        Public Sub UpdateHeadData_1(ByVal dAccess As DataAccess, ByVal argHead As HeadRow)
            ' Every HEAD1 column of the row with argHead's key is overwritten with argHead's
            ' value, whether it changed or not. The head must therefore be fully filled, for
            ' example by CreateTransactionStructure from a row that has all those columns.
            UpdateHead(dAccess, "T070DpcPlnTrxHer_1", HEAD1_COLUMNS, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_2 を更新する（キーはヘッダーのキー項目）
        ''' </summary>
        Public Sub UpdateHeadData_2(ByVal dAccess As DataAccess, ByVal argHead As HeadRow)
            ' A head built only from the GetT070DpcPlnTrxHerData1 result has every _2 and _3 field
            ' Nothing. Passing it here would overwrite every T070DpcPlnTrxHer_2 column with
            ' whatever an unset field binds as, so the head must first be loaded from the
            ' T070DpcPlnTrxHer_2 row.
            UpdateHead(dAccess, "T070DpcPlnTrxHer_2", HEAD2_COLUMNS, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_3 を更新する（キーはヘッダーのキー項目）
        ''' </summary>
        ''' <param name="argUnchinUpdate">True:運賃の列も更新する／False:運賃の列は登録済みの値のまま</param>
        Public Sub UpdateHeadData_3(ByVal dAccess As DataAccess, ByVal argHead As HeadRow, ByVal argUnchinUpdate As Boolean)
            Dim columns As String() = HEAD3_COLUMNS
            If Not argUnchinUpdate Then
                ' Except removes the twelve UNCHIN_COLUMNS names from the list, so the stored
                ' freight amounts keep their values. UpdateHead builds the SET list and binds its
                ' parameters from this same shortened array, so the two stay consistent.
                columns = HEAD3_COLUMNS.Except(UNCHIN_COLUMNS).ToArray()
            End If
            UpdateHead(dAccess, "T070DpcPlnTrxHer_3", columns, argHead)
        End Sub

        ''' <summary>
        ''' 発送予定入力データ_3 の削除区分を 1 にする
        ''' </summary>
        ''' <param name="dAccess">データアクセス</param>
        ''' <param name="dt">対象行（キー列を持つ行。SelectHeadDataFrom... の結果）</param>
        Public Sub UpdateDelKbn(ByVal dAccess As DataAccess, ByVal dt As DataTable)
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.AppendLine(" UPDATE T070DpcPlnTrxHer_3 SET ")
            ' del_kbn is written as a literal, not taken from a HeadRow. The SQL text, including
            ' the key condition from KeyCondition, is built once and reused for every row.
            sbSQL.AppendLine("  del_kbn = '1' ")
            sbSQL.AppendLine(" ,koshin_ymd = :koshin_ymd ")
            sbSQL.AppendLine(" ,koshin_login_group_id = :koshin_login_group_id ")
            sbSQL.AppendLine(" ,koshin_login_user_id = :koshin_login_user_id ")
            sbSQL.AppendLine(KeyCondition())

            ' Each row of dt gets one UPDATE, and an empty table does nothing. Every row must have
            ' all seven key columns, or row(key) throws. The tables from the Get functions carry
            ' them because they select tableName.*.
            For Each row As DataRow In dt.Rows
                Dim pQuery As PreparedQuery = Nothing
                Try
                    pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                    ' The update date is the current local date in the current culture's long date
                    ' format, with no time, and it is read again for each row. The group and user
                    ' come from SystemContext, not from dt.
                    pQuery.SetString("koshin_ymd", DateTime.Now.ToLongDateString)
                    pQuery.SetString("koshin_login_group_id", SystemContext.LoginGroupID)
                    pQuery.SetString("koshin_login_user_id", SystemContext.LoginUserID)
                    For Each key As String In KEY_COLUMNS
                        pQuery.SetString(key, DBHelper.GetString(row(key)))
                    Next
                    pQuery.ExecuteNoQuery()
                Catch ex As Exception
                    Throw ex
                Finally
                    If pQuery IsNot Nothing Then
                        pQuery.Dispose()
                    End If
                End Try
            Next
        End Sub

        ''' <summary>
        ''' 発送予定入力データ（明細）を登録する
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="argDetail">明細（T070DpcPlnTrxBDw の一覧）</param>
        Public Sub InsertDetailData(ByVal dAccess As DataAccess, ByVal argDetail As ArrayList)
            ' Nothing writes no lines and is not an error; an empty list writes none either.
            If argDetail Is Nothing Then
                Return
            End If
            ' The INSERT text is built once and shared by every line. Every DETAIL_COLUMNS value,
            ' keys included, comes from the line's own DetailRow, so each line must already carry
            ' the record's com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no and
            ' meisai_no. Nothing is copied from the head.
            Dim sql As String = InsertSql("T070DpcPlnTrxBDw", DETAIL_COLUMNS)
            ' Each item must be a T070DpcPlnTrxBDw, or the For Each conversion throws
            ' InvalidCastException. If one insert fails, the lines already written stay unless the
            ' caller's transaction is rolled back.
            For Each detail As T070DpcPlnTrxBDw In argDetail
                Dim pQuery As PreparedQuery = Nothing
                Try
                    pQuery = dAccess.CreatePreparedQuery(sql)
                    For Each column As String In DETAIL_COLUMNS
                        ' shohin_suryo, shohin_jyuryo, shohin_tanka and shohin_kingaku are in
                        ' NUMERIC_COLUMNS, so a blank in them becomes NULL through
                        ' ValueExpression. The other columns are bound as text.
                        pQuery.SetString(column, FieldValue(detail.m_Detail, column))
                    Next
                    pQuery.ExecuteNoQuery()
                Catch ex As Exception
                    Throw ex
                Finally
                    If pQuery IsNot Nothing Then
                        pQuery.Dispose()
                    End If
                End Try
            Next
        End Sub

        ''' <summary>
        ''' 管理ＮＯの行をテーブルから削除する
        ''' </summary>
        ''' <param name="dAccess">データアクセス</param>
        ''' <param name="kanri_no">管理ＮＯ</param>
        ''' <param name="tableName">テーブル名（会員ID・端末識別子・管理ＮＯの列を持つテーブル）</param>
        Public Sub DeleteTableData(ByVal dAccess As DataAccess, ByVal kanri_no As String, ByVal tableName As String)
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.AppendLine(" DELETE FROM " & tableName)
            ' Only member id, terminal id and kanri_no are tested, so every meisai_no and
            ' meisai_eda_no of that kanri_no is deleted, for every login group and user on this
            ' terminal. Member and terminal come from SystemContext, and tableName goes into the
            ' SQL unchanged.
            sbSQL.AppendLine(" WHERE RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            sbSQL.AppendLine(" AND kanri_no = :kanri_no ")
            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", SystemContext.ComMemberID)
                pQuery.SetString("com_pc_id", SystemContext.ComPcID)
                pQuery.SetString("kanri_no", kanri_no)
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ヘッダーの1テーブルにキー列と指定列を登録する
        ''' </summary>
        Private Shared Sub InsertHead(ByVal dAccess As DataAccess, ByVal tableName As String, ByVal columns As String(), ByVal argHead As HeadRow)
            ' Keys come first, then the table's own columns. This one array drives the column
            ' list, the VALUES list and the binding, so every value lines up with its column. For
            ' T070DpcPlnTrxHer_1 the array is the seven keys followed by syuyaku_kanri_no through
            ' goirai_mailriyo_kbn.
            Dim allColumns As String() = KEY_COLUMNS.Concat(columns).ToArray()
            Dim pQuery As PreparedQuery = Nothing
            Try
                pQuery = dAccess.CreatePreparedQuery(InsertSql(tableName, allColumns))
                For Each column As String In allColumns
                    pQuery.SetString(column, FieldValue(argHead, column))
                Next
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ヘッダーの1テーブルの指定列をキーで更新する
        ''' </summary>
        Private Shared Sub UpdateHead(ByVal dAccess As DataAccess, ByVal tableName As String, ByVal columns As String(), ByVal argHead As HeadRow)
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.AppendLine(" UPDATE " & tableName & " SET ")
            For i As Integer = 0 To columns.Length - 1
                ' The first assignment is indented and each later one starts with a comma. For _3
                ' this gives '  syuka_kibou_kbn = :syuka_kibou_kbn', and later '
                ' ,daibiki_shinadai_kingaku = CAST(NULLIF(RTRIM(:daibiki_shinadai_kingaku), '') AS
                ' numeric)'. columns needs at least one name, or nothing follows SET.
                sbSQL.AppendLine(If(i = 0, "  ", " ,") & columns(i) & " = " & ValueExpression(columns(i)))
            Next
            sbSQL.AppendLine(KeyCondition())

            Dim pQuery As PreparedQuery = Nothing
            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                ' Keys are bound for the WHERE from KeyCondition and the listed columns for SET,
                ' all read from argHead by FieldValue.
                For Each column As String In KEY_COLUMNS.Concat(columns)
                    pQuery.SetString(column, FieldValue(argHead, column))
                Next
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' 列名と同名のパラメータで値を渡す INSERT 文を作成する
        ''' </summary>
        Private Shared Function InsertSql(ByVal tableName As String, ByVal columns As String()) As String
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.AppendLine(" INSERT INTO " & tableName & " ( ")
            ' Column names and value expressions come from the same array in the same order. For
            ' DETAIL_COLUMNS the VALUES list begins ':com_member_id, :com_pc_id' and uses the
            ' numeric cast for shohin_suryo and the other numeric columns.
            sbSQL.AppendLine("  " & String.Join(", ", columns))
            sbSQL.AppendLine(" ) VALUES ( ")
            sbSQL.AppendLine("  " & String.Join(", ", columns.Select(Function(column) ValueExpression(column))))
            sbSQL.AppendLine(" ) ")
            Return sbSQL.ToString
        End Function

        ''' <summary>
        ''' キー列の一致条件（空白で埋めて持つ列は末尾の空白を除いて比較する）
        ''' </summary>
        Private Shared Function KeyCondition() As String
            Dim sbSQL As New System.Text.StringBuilder
            ' 'WHERE 1 = 1' lets every key be appended in the same AND form.
            sbSQL.AppendLine(" WHERE 1 = 1 ")
            For Each key As String In KEY_COLUMNS
                ' The four padded keys are compared with trailing blanks removed on both sides, so
                ' a stored 'ABC   ' matches a bound 'ABC'. kanri_no, meisai_no and meisai_eda_no
                ' must match exactly.
                If PADDED_KEY_COLUMNS.Contains(key) Then
                    sbSQL.AppendLine(" AND RTRIM(" & key & ") = RTRIM(:" & key & ") ")
                Else
                    sbSQL.AppendLine(" AND " & key & " = :" & key & " ")
                End If
            Next
            Return sbSQL.ToString
        End Function

        ''' <summary>
        ''' 列に書く値の式（数値の列は空白を NULL とし数値に変換する）
        ''' </summary>
        Private Shared Function ValueExpression(ByVal column As String) As String
            ' For a numeric column, '  ' becomes '' after RTRIM, NULLIF turns it into NULL, and
            ' NULL is stored; '120 ' is stored as 120. Text that is not a number, such as 'abc',
            ' makes the cast fail in the database and the statement throw. The name is looked up
            ' exactly in NUMERIC_COLUMNS.
            If NUMERIC_COLUMNS.Contains(column) Then
                Return "CAST(NULLIF(RTRIM(:" & column & "), '') AS numeric)"
            End If
            ' Other columns are bound as given, so a blank stays a blank string rather than
            ' becoming NULL.
            Return ":" & column
        End Function

        ''' <summary>
        ''' 構造体から列名と同名のフィールドの値を取り出す
        ''' </summary>
        Private Shared Function FieldValue(ByVal argRow As Object, ByVal column As String) As String
            ' GetField finds only a public field whose name matches exactly, including case. An
            ' unknown column makes it return Nothing and this line throw NullReferenceException.
            ' argRow arrives boxed, which is harmless because the value is only read.
            Return CType(argRow.GetType().GetField(column).GetValue(argRow), String)
        End Function
#End Region

    End Class
End Namespace
