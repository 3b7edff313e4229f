Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Const
Imports Byd.Connection.DBHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxBDw
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports Byd.Connection

''' <summary>
''' ServiceBase (物件)
''' </summary>
Partial Public Class ServiceBase

#Region "プロタートメソッド"

    ''' <summary>
    ''' DataTableの値を、tempDataに設定します。
    ''' </summary>
    Protected Sub SetTempData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable)

        'メンバー初期化
        tempData = New T070DpcPlnTrxData
        ' Replaces tempData on every call, so anything loaded earlier is dropped even if this
        ' call then fails or finds no header row. When dtHead is empty, callers get an empty
        ' HeadRow and an empty Detail list, never Nothing. A Nothing dtHead throws at the Rows
        ' check below, after tempData has already been replaced.
        tempData.Head = New HeadRow
        ' Detail is an untyped ArrayList. Anyone reading it must cast each entry back to
        ' T070DpcPlnTrxBDw, and adding any other type here would only fail at that cast.
        tempData.Detail = New ArrayList

        'Head部
        If dtHead.Rows.Count > 0 Then
            ' Only the first header row is read. Any further rows in dtHead are ignored, and
            ' no column is checked to filter or select among them.
            Dim hrow As DataRow = dtHead.Rows(0)
            '1.ヘッダー部
            tempData.Head.com_member_id = GetString(hrow.Item("com_member_id"))
            ' DataRow.Item(String) throws ArgumentException when the column is missing from
            ' the table. Every column name in this block must therefore exist in the query
            ' behind dtHead. If one is missing, the exception stops the copy partway and
            ' leaves tempData with a half-filled Head.
            tempData.Head.com_pc_id = GetString(hrow.Item("com_pc_id"))
            ' The same four identity column names are read again from each detail row further
            ' down, each block looking them up in its own table, so a renamed column must be
            ' renamed in the query behind dtHead and in the query behind dtDetail.
            tempData.Head.login_group_id = GetString(hrow.Item("login_group_id"))
            tempData.Head.login_user_id = GetString(hrow.Item("login_user_id"))
            ' The key columns are copied as read. Nothing here checks that they are present or
            ' non-empty before the detail rows are attached.
            tempData.Head.kanri_no = GetString(hrow.Item("kanri_no"))
            tempData.Head.meisai_no = GetString(hrow.Item("meisai_no"))
            ' meisai_eda_no is read for the header only; the detail loop reads meisai_no but no
            ' meisai_eda_no column, so this value exists in tempData only on Head.
            tempData.Head.meisai_eda_no = GetString(hrow.Item("meisai_eda_no"))
            ' syuyaku_kanri_no is read here and read again from each detail row's own column; the
            ' header value is not pushed down into the Detail entries.
            tempData.Head.syuyaku_kanri_no = GetString(hrow.Item("syuyaku_kanri_no"))
            ' The column string here is moto_commember_id, while the matching column in the saki_
            ' set is saki_com_member_id; each string must match its column in dtHead exactly, so
            ' the two sets cannot be renamed by one shared pattern.
            tempData.Head.moto_commember_id = GetString(hrow.Item("moto_commember_id"))
            tempData.Head.moto_pc_id = GetString(hrow.Item("moto_pc_id"))
            tempData.Head.moto_login_group_id = GetString(hrow.Item("moto_login_group_id"))
            tempData.Head.moto_login_user_id = GetString(hrow.Item("moto_login_user_id"))
            ' moto_login_group_nm and moto_login_user_nm are stored columns copied beside the ids,
            ' not looked up from them, so a name that no longer fits its id in the row stays that
            ' way in tempData.
            tempData.Head.moto_login_group_nm = GetString(hrow.Item("moto_login_group_nm"))
            tempData.Head.moto_login_user_nm = GetString(hrow.Item("moto_login_user_nm"))
            ' The moto_ columns and the saki_ columns further down are read as separate sets.
            ' Changing one set does not update the other.
            tempData.Head.moto_zip = GetString(hrow.Item("moto_zip"))
            ' moto_zip and moto_tel reach Head as the stored text, with no formatting step in this
            ' method beyond the GetString call, so whatever format the table holds is what
            ' consumers of tempData see.
            tempData.Head.moto_tel = GetString(hrow.Item("moto_tel"))
            tempData.Head.moto_jis = GetString(hrow.Item("moto_jis"))
            tempData.Head.moto_adr_banchi = GetString(hrow.Item("moto_adr_banchi"))
            tempData.Head.moto_adr_gou = GetString(hrow.Item("moto_adr_gou"))
            tempData.Head.moto_adr_biru = GetString(hrow.Item("moto_adr_biru"))
            ' template_no is copied like any other column; this method does not select or load
            ' anything based on it.
            tempData.Head.template_no = GetString(hrow.Item("template_no"))
            tempData.Head.todoke_group_cd = GetString(hrow.Item("todoke_group_cd"))
            tempData.Head.todoke_group_bat_no = GetString(hrow.Item("todoke_group_bat_no"))
            tempData.Head.syori_no = GetString(hrow.Item("syori_no"))
            tempData.Head.okyakusama_kanri_no = GetString(hrow.Item("okyakusama_kanri_no"))
            ' tsuiseki_no and daihyo_tsuiseki_no are separate columns; when a row holds different
            ' values in them, Head keeps both and neither overwrites the other.
            tempData.Head.tsuiseki_no = GetString(hrow.Item("tsuiseki_no"))
            tempData.Head.daihyo_tsuiseki_no = GetString(hrow.Item("daihyo_tsuiseki_no"))
            ' Dates such as the _ymd columns go through GetString like every other column. No
            ' date parsing or format check happens in this method.
            tempData.Head.uketsuke_ymd = GetString(hrow.Item("uketsuke_ymd"))
            tempData.Head.haisoyoteidd_ymd = GetString(hrow.Item("haisoyoteidd_ymd"))
            ' haisoyoteitime_kbn is a code sitting between two _ymd columns, and it gets the same
            ' GetString treatment, so after this method Head makes no type distinction between
            ' codes and dates.
            tempData.Head.haisoyoteitime_kbn = GetString(hrow.Item("haisoyoteitime_kbn"))
            tempData.Head.hassou_ymd = GetString(hrow.Item("hassou_ymd"))
            tempData.Head.syukka_kigen_ymd = GetString(hrow.Item("syukka_kigen_ymd"))
            tempData.Head.tochaku_kigen_ymd = GetString(hrow.Item("tochaku_kigen_ymd"))
            ' The _sbt codes here, like every _kbn column, stay strings whose values are not
            ' checked against any list in this method, so an unknown code passes straight through
            ' to whatever reads tempData.Head.
            tempData.Head.yubin_sbt = GetString(hrow.Item("yubin_sbt"))
            tempData.Head.horei_sbt = GetString(hrow.Item("horei_sbt"))
            tempData.Head.motochaku_sbt = GetString(hrow.Item("motochaku_sbt"))
            tempData.Head.daibiki_sbt = GetString(hrow.Item("daibiki_sbt"))
            tempData.Head.kakitome_security_sbt = GetString(hrow.Item("kakitome_security_sbt"))
            tempData.Head.haitatsu_zon_shiteiyubin_sbt = GetString(hrow.Item("haitatsu_zon_shiteiyubin_sbt"))
            ' print_no is only read here; this method assigns or increments no number, so loading
            ' the same row again gives Head the same print_no.
            tempData.Head.print_no = GetString(hrow.Item("print_no"))
            tempData.Head.todoke_kokyaku_key_cd = GetString(hrow.Item("todoke_kokyaku_key_cd"))
            tempData.Head.todoke_kokyaku_zip = GetString(hrow.Item("todoke_kokyaku_zip"))
            tempData.Head.todoke_kokyaku_adr1 = GetString(hrow.Item("todoke_kokyaku_adr1"))
            tempData.Head.todoke_kokyaku_adr2 = GetString(hrow.Item("todoke_kokyaku_adr2"))
            tempData.Head.todoke_kokyaku_adr3 = GetString(hrow.Item("todoke_kokyaku_adr3"))
            tempData.Head.todoke_kokyaku1_nm = GetString(hrow.Item("todoke_kokyaku1_nm"))
            tempData.Head.todoke_kokyaku2_nm = GetString(hrow.Item("todoke_kokyaku2_nm"))
            tempData.Head.todoke_kokyakukana1_kn = GetString(hrow.Item("todoke_kokyakukana1_kn"))
            tempData.Head.todoke_kokyakukana2_kn = GetString(hrow.Item("todoke_kokyakukana2_kn"))
            tempData.Head.todoke_keisho_kbn = GetString(hrow.Item("todoke_keisho_kbn"))
            tempData.Head.todoke_kokyaku_tel = GetString(hrow.Item("todoke_kokyaku_tel"))
            ' Each mail address slot is paired with its own _sbt column; the second slot is loaded
            ' only from its own columns, and nothing here moves mail2 into mail1 when mail1 is
            ' blank.
            tempData.Head.todoke_mail1_adr = GetString(hrow.Item("todoke_mail1_adr"))
            tempData.Head.todoke_mail1_sbt = GetString(hrow.Item("todoke_mail1_sbt"))
            tempData.Head.todoke_mail2_adr = GetString(hrow.Item("todoke_mail2_adr"))
            tempData.Head.todoke_mail2_sbt = GetString(hrow.Item("todoke_mail2_sbt"))
            tempData.Head.todoke_kyokudome_kbn = GetString(hrow.Item("todoke_kyokudome_kbn"))
            tempData.Head.todoke_kyokudome_zip = GetString(hrow.Item("todoke_kyokudome_zip"))
            tempData.Head.todoke_kyokudome_shiten_nm = GetString(hrow.Item("todoke_kyokudome_shiten_nm"))
            tempData.Head.todoke_kyokudome_adr = GetString(hrow.Item("todoke_kyokudome_adr"))
            tempData.Head.todoke_kyokudomemail_kbn = GetString(hrow.Item("todoke_kyokudomemail_kbn"))
            tempData.Head.todoke_haitatsumail_kbn = GetString(hrow.Item("todoke_haitatsumail_kbn"))
            tempData.Head.todoke_saihaitatsumail_kbn = GetString(hrow.Item("todoke_saihaitatsumail_kbn"))
            tempData.Head.todoke_kokyaku_jis = GetString(hrow.Item("todoke_kokyaku_jis"))
            tempData.Head.todoke_customerbar_cd = GetString(hrow.Item("todoke_customerbar_cd"))
            tempData.Head.goirai_kokyaku_key_cd = GetString(hrow.Item("goirai_kokyaku_key_cd"))
            ' goirai_riyo_doitsu_kbn and goirai_syuka_doitsu_kbn are copied as codes only; this
            ' method does not fill goirai_ or syuka_ fields from another block based on them, so
            ' each block holds exactly what the row stored.
            tempData.Head.goirai_riyo_doitsu_kbn = GetString(hrow.Item("goirai_riyo_doitsu_kbn"))
            tempData.Head.goirai_syuka_doitsu_kbn = GetString(hrow.Item("goirai_syuka_doitsu_kbn"))
            tempData.Head.goirai_kokyaku_zip = GetString(hrow.Item("goirai_kokyaku_zip"))
            tempData.Head.goirai_kokyaku_adr1 = GetString(hrow.Item("goirai_kokyaku_adr1"))
            tempData.Head.goirai_kokyaku_adr2 = GetString(hrow.Item("goirai_kokyaku_adr2"))
            tempData.Head.goirai_kokyaku_adr3 = GetString(hrow.Item("goirai_kokyaku_adr3"))
            tempData.Head.goirai_kokyaku1_nm = GetString(hrow.Item("goirai_kokyaku1_nm"))
            tempData.Head.goirai_kokyaku2_nm = GetString(hrow.Item("goirai_kokyaku2_nm"))
            tempData.Head.goirai_kokyakukana1_kn = GetString(hrow.Item("goirai_kokyakukana1_kn"))
            tempData.Head.goirai_kokyakukana2_kn = GetString(hrow.Item("goirai_kokyakukana2_kn"))
            tempData.Head.goirai_keisho_kbn = GetString(hrow.Item("goirai_keisho_kbn"))
            tempData.Head.goirai_kokyaku_tel = GetString(hrow.Item("goirai_kokyaku_tel"))
            tempData.Head.goirai_mail1_adr = GetString(hrow.Item("goirai_mail1_adr"))
            tempData.Head.goirai_mail1_sbt = GetString(hrow.Item("goirai_mail1_sbt"))
            tempData.Head.goirai_mail2_adr = GetString(hrow.Item("goirai_mail2_adr"))
            tempData.Head.goirai_mail2_sbt = GetString(hrow.Item("goirai_mail2_sbt"))
            tempData.Head.goirai_niokurishiji_kbn = GetString(hrow.Item("goirai_niokurishiji_kbn"))
            tempData.Head.goirai_todokemail_kbn = GetString(hrow.Item("goirai_todokemail_kbn"))
            tempData.Head.goirai_todokehagaki_kbn = GetString(hrow.Item("goirai_todokehagaki_kbn"))
            tempData.Head.goirai_kokyaku_jis = GetString(hrow.Item("goirai_kokyaku_jis"))
            tempData.Head.goirai_customerbar_cd = GetString(hrow.Item("goirai_customerbar_cd"))
            tempData.Head.goirai_mailriyo_kbn = GetString(hrow.Item("goirai_mailriyo_kbn"))
            ' The syuka_ block is broken by lin_shop_cop_cd and lin_shop_nm, which carry no syuka_
            ' prefix; they still come from this same header row and are stored under their own
            ' names.
            tempData.Head.syuka_kokyaku_key_cd = GetString(hrow.Item("syuka_kokyaku_key_cd"))
            tempData.Head.syuka_renkei_kbn = GetString(hrow.Item("syuka_renkei_kbn"))
            tempData.Head.lin_shop_cop_cd = GetString(hrow.Item("lin_shop_cop_cd"))
            tempData.Head.syuka_iraisaki_tensho_cd = GetString(hrow.Item("syuka_iraisaki_tensho_cd"))
            tempData.Head.lin_shop_nm = GetString(hrow.Item("lin_shop_nm"))
            tempData.Head.syuka_kokyaku_zip = GetString(hrow.Item("syuka_kokyaku_zip"))
            tempData.Head.syuka_kokyaku_adr1 = GetString(hrow.Item("syuka_kokyaku_adr1"))
            tempData.Head.syuka_kokyaku_adr2 = GetString(hrow.Item("syuka_kokyaku_adr2"))
            tempData.Head.syuka_kokyaku_adr3 = GetString(hrow.Item("syuka_kokyaku_adr3"))
            tempData.Head.syuka_kokyaku1_nm = GetString(hrow.Item("syuka_kokyaku1_nm"))
            tempData.Head.syuka_kokyaku2_nm = GetString(hrow.Item("syuka_kokyaku2_nm"))
            tempData.Head.syuka_kokyakukana1_kn = GetString(hrow.Item("syuka_kokyakukana1_kn"))
            tempData.Head.syuka_kokyakukana2_kn = GetString(hrow.Item("syuka_kokyakukana2_kn"))
            tempData.Head.syuka_keisho_kbn = GetString(hrow.Item("syuka_keisho_kbn"))
            tempData.Head.syuka_kokyaku_tel = GetString(hrow.Item("syuka_kokyaku_tel"))
            tempData.Head.syuka_kokyaku_jis = GetString(hrow.Item("syuka_kokyaku_jis"))
            tempData.Head.jyuchu_no = GetString(hrow.Item("jyuchu_no"))
            ' waremono_kbn through shitadumi_ng_kbn are five _kbn columns, each read from its own
            ' column; the method does not merge them into one value or check them against each
            ' other.
            tempData.Head.waremono_kbn = GetString(hrow.Item("waremono_kbn"))
            tempData.Head.namamono_kbn = GetString(hrow.Item("namamono_kbn"))
            tempData.Head.binrui_kbn = GetString(hrow.Item("binrui_kbn"))
            tempData.Head.sakasama_ng_kbn = GetString(hrow.Item("sakasama_ng_kbn"))
            tempData.Head.shitadumi_ng_kbn = GetString(hrow.Item("shitadumi_ng_kbn"))
            ' size_kbn is copied apart from the weight columns below; this method derives no size
            ' from a weight and no weight from a size.
            tempData.Head.size_kbn = GetString(hrow.Item("size_kbn"))
            ' Weights, counts and money columns are all taken as strings here, not numbers.
            ' Any arithmetic or range check has to happen wherever tempData is consumed.
            tempData.Head.shohin_jyuryo_amn = GetString(hrow.Item("shohin_jyuryo_amn"))
            tempData.Head.shikii_jyuryo = GetString(hrow.Item("shikii_jyuryo"))
            ' over_25kg_kbn is copied, not computed from shikii_jyuryo or shohin_jyuryo_amn; for
            ' example a row with shohin_jyuryo_amn "30" and over_25kg_kbn "0" reaches Head with
            ' both values unchanged.
            tempData.Head.over_25kg_kbn = GetString(hrow.Item("over_25kg_kbn"))
            tempData.Head.nimotsu_amn = GetString(hrow.Item("nimotsu_amn"))
            tempData.Head.songaiyosyo_amn = GetString(hrow.Item("songaiyosyo_amn"))
            ' The four haitatsushitei_ columns are copied together but not cross-checked, so a
            ' stored haitatsushitei_ymd and haitatsushitei_yobi_sbt that do not agree are both
            ' kept as they are.
            tempData.Head.haitatsushitei_sbt = GetString(hrow.Item("haitatsushitei_sbt"))
            tempData.Head.haitatsushitei_ymd = GetString(hrow.Item("haitatsushitei_ymd"))
            tempData.Head.haitatsushitei_yobi_sbt = GetString(hrow.Item("haitatsushitei_yobi_sbt"))
            tempData.Head.haitatsushitei_zon_kbn = GetString(hrow.Item("haitatsushitei_zon_kbn"))
            tempData.Head.sashidashi_kbn = GetString(hrow.Item("sashidashi_kbn"))
            ' The five yupack_ _kbn columns are each copied on their own, and no exclusion is
            ' applied between them, so Head can hold several of them set at once.
            tempData.Head.yupack_oufukuwari_kbn = GetString(hrow.Item("yupack_oufukuwari_kbn"))
            tempData.Head.yupack_suryowari_kbn = GetString(hrow.Item("yupack_suryowari_kbn"))
            tempData.Head.yupack_fukusuwari_kbn = GetString(hrow.Item("yupack_fukusuwari_kbn"))
            tempData.Head.yupack_doitsuwari_kbn = GetString(hrow.Item("yupack_doitsuwari_kbn"))
            tempData.Head.yupack_seisakuwari_kbn = GetString(hrow.Item("yupack_seisakuwari_kbn"))
            tempData.Head.setshohin_cd = GetString(hrow.Item("setshohin_cd"))
            tempData.Head.setshohin_kbn = GetString(hrow.Item("setshohin_kbn"))
            ' sou_kosu, yuso_kosu and the two yuso_kosu_ numbers are copied without any relation
            ' check; for example a row with yuso_kosu "3" and sou_kosu "2" is loaded as is.
            tempData.Head.sou_kosu = GetString(hrow.Item("sou_kosu"))
            tempData.Head.yuso_kosu = GetString(hrow.Item("yuso_kosu"))
            tempData.Head.yuso_kosu_eda_no = GetString(hrow.Item("yuso_kosu_eda_no"))
            tempData.Head.yuso_kosu_syuyaku_no = GetString(hrow.Item("yuso_kosu_syuyaku_no"))
            tempData.Head.kiji1_nm = GetString(hrow.Item("kiji1_nm"))
            tempData.Head.kiji2_nm = GetString(hrow.Item("kiji2_nm"))
            ' free_biko01 to free_biko10 are ten fixed columns, each with its own property;
            ' another slot would need a new HeadRow property, a new column in the query behind
            ' dtHead and a new line here.
            tempData.Head.free_biko01 = GetString(hrow.Item("free_biko01"))
            tempData.Head.free_biko02 = GetString(hrow.Item("free_biko02"))
            tempData.Head.free_biko03 = GetString(hrow.Item("free_biko03"))
            tempData.Head.free_biko04 = GetString(hrow.Item("free_biko04"))
            tempData.Head.free_biko05 = GetString(hrow.Item("free_biko05"))
            tempData.Head.free_biko06 = GetString(hrow.Item("free_biko06"))
            tempData.Head.free_biko07 = GetString(hrow.Item("free_biko07"))
            tempData.Head.free_biko08 = GetString(hrow.Item("free_biko08"))
            tempData.Head.free_biko09 = GetString(hrow.Item("free_biko09"))
            tempData.Head.free_biko10 = GetString(hrow.Item("free_biko10"))
            tempData.Head.kukoriyo_kbn = GetString(hrow.Item("kukoriyo_kbn"))
            ' The kuko_ column names mix lower and upper case, as in kuko_delvrydaynumutlmapIds;
            ' the property names and column strings are written identically, so keep them in step
            ' when either side changes.
            tempData.Head.kuko_delvrydaynumutlmapIds = GetString(hrow.Item("kuko_delvrydaynumutlmapIds"))
            tempData.Head.kuko_delvrydaynumpslnum = GetString(hrow.Item("kuko_delvrydaynumpslnum"))
            tempData.Head.kuko_delvrydaynumobscod = GetString(hrow.Item("kuko_delvrydaynumobscod"))
            tempData.Head.kokusya_nm = GetString(hrow.Item("kokusya_nm"))
            tempData.Head.riyobin_nm = GetString(hrow.Item("riyobin_nm"))
            ' leisure_kbn, play_ymd, play_hh and club_honsu are all read whatever leisure_kbn
            ' holds; the code does not branch on it to skip the others.
            tempData.Head.leisure_kbn = GetString(hrow.Item("leisure_kbn"))
            tempData.Head.play_ymd = GetString(hrow.Item("play_ymd"))
            tempData.Head.play_hh = GetString(hrow.Item("play_hh"))
            tempData.Head.club_honsu = GetString(hrow.Item("club_honsu"))
            tempData.Head.fukurosyuka_ymd = GetString(hrow.Item("fukurosyuka_ymd"))
            ' okurijyo_place_kbn is copied as a stored code; this method resolves nothing from it.
            tempData.Head.okurijyo_place_kbn = GetString(hrow.Item("okurijyo_place_kbn"))
            ' The saki_ set starts here as the counterpart of the moto_ columns near the top, but
            ' it is not an exact mirror: it uses saki_com_pc_id where the moto_ set has
            ' moto_pc_id, and it adds the saki_okuri_inf_ columns.
            tempData.Head.saki_com_member_id = GetString(hrow.Item("saki_com_member_id"))
            tempData.Head.saki_com_pc_id = GetString(hrow.Item("saki_com_pc_id"))
            tempData.Head.saki_login_group_id = GetString(hrow.Item("saki_login_group_id"))
            tempData.Head.saki_login_user_id = GetString(hrow.Item("saki_login_user_id"))
            tempData.Head.saki_login_group_nm = GetString(hrow.Item("saki_login_group_nm"))
            tempData.Head.saki_login_user_nm = GetString(hrow.Item("saki_login_user_nm"))
            tempData.Head.saki_zip = GetString(hrow.Item("saki_zip"))
            tempData.Head.saki_tel = GetString(hrow.Item("saki_tel"))
            tempData.Head.saki_jis = GetString(hrow.Item("saki_jis"))
            tempData.Head.saki_adr_banchi = GetString(hrow.Item("saki_adr_banchi"))
            tempData.Head.saki_adr_gou = GetString(hrow.Item("saki_adr_gou"))
            tempData.Head.saki_adr_biru = GetString(hrow.Item("saki_adr_biru"))
            ' saki_okuri_inf_mail_adr is loaded whatever saki_okuri_inf_kbn holds; neither column
            ' is checked here.
            tempData.Head.saki_okuri_inf_kbn = GetString(hrow.Item("saki_okuri_inf_kbn"))
            tempData.Head.saki_okuri_inf_mail_adr = GetString(hrow.Item("saki_okuri_inf_mail_adr"))
            ' syuka_kibou_kbn, syuka_ymd and syuka_zon_kbn are read as a set but not
            ' cross-checked, so syuka_ymd is kept whatever value the kbn holds.
            tempData.Head.syuka_kibou_kbn = GetString(hrow.Item("syuka_kibou_kbn"))
            tempData.Head.syuka_ymd = GetString(hrow.Item("syuka_ymd"))
            tempData.Head.syuka_zon_kbn = GetString(hrow.Item("syuka_zon_kbn"))
            tempData.Head.shiten_renkei_kbn = GetString(hrow.Item("shiten_renkei_kbn"))
            ' The cash-on-delivery amounts are copied one by one, and their sum or consistency
            ' with each other is not checked here.
            tempData.Head.daibiki_shinadai_kingaku = GetString(hrow.Item("daibiki_shinadai_kingaku"))
            tempData.Head.daibiki_shinashohizei_kingaku = GetString(hrow.Item("daibiki_shinashohizei_kingaku"))
            tempData.Head.daibiki_shinakazei_kingaku = GetString(hrow.Item("daibiki_shinakazei_kingaku"))
            tempData.Head.daibiki_shinainshizei_kingaku = GetString(hrow.Item("daibiki_shinainshizei_kingaku"))
            ' daibiki_shinasokin_amn and daibiki_shinasokin_kingaku are both stored and both
            ' copied; this method neither computes one from the other nor prefers one of them.
            tempData.Head.daibiki_shinasokin_amn = GetString(hrow.Item("daibiki_shinasokin_amn"))
            tempData.Head.daibiki_shinasokin_kingaku = GetString(hrow.Item("daibiki_shinasokin_kingaku"))
            ' daibiki_matome_kbn and daibiki_sokin_kbn are copied as codes; the method does not
            ' choose between the daibiki_ and matome_ amount columns based on them, so both sets
            ' are loaded for every header row.
            tempData.Head.daibiki_matome_kbn = GetString(hrow.Item("daibiki_matome_kbn"))
            tempData.Head.daibiki_sokin_kbn = GetString(hrow.Item("daibiki_sokin_kbn"))
            ' The charge breakdown columns are copied as stored. This method does not
            ' recompute the total from its parts.
            tempData.Head.unchin_amn = GetString(hrow.Item("unchin_amn"))
            tempData.Head.fukurounchin_amn = GetString(hrow.Item("fukurounchin_amn"))
            tempData.Head.kihonryokin_amn = GetString(hrow.Item("kihonryokin_amn"))
            tempData.Head.warimashi_amn = GetString(hrow.Item("warimashi_amn"))
            tempData.Head.sokutatsushitei_amn = GetString(hrow.Item("sokutatsushitei_amn"))
            tempData.Head.horei_amn = GetString(hrow.Item("horei_amn"))
            tempData.Head.waribiki_amn = GetString(hrow.Item("waribiki_amn"))
            ' yuubinsyokei_amn is a stored column in its own right; if a row stores
            ' kihonryokin_amn "1000", warimashi_amn "200" and yuubinsyokei_amn "1100", Head holds
            ' all three exactly as stored.
            tempData.Head.yuubinsyokei_amn = GetString(hrow.Item("yuubinsyokei_amn"))
            tempData.Head.kakitome_amn = GetString(hrow.Item("kakitome_amn"))
            tempData.Head.shizai_amn = GetString(hrow.Item("shizai_amn"))
            tempData.Head.daibiki_hikikae_amn = GetString(hrow.Item("daibiki_hikikae_amn"))
            tempData.Head.chosei_amn = GetString(hrow.Item("chosei_amn"))
            tempData.Head.sonota_amn = GetString(hrow.Item("sonota_amn"))
            tempData.Head.unchinshohizei_amn = GetString(hrow.Item("unchinshohizei_amn"))
            tempData.Head.ryosyu_amn = GetString(hrow.Item("ryosyu_amn"))
            tempData.Head.tomeoki_kikan = GetString(hrow.Item("tomeoki_kikan"))
            ' zip_error_kbn is copied from the row, not set by testing any zip column here, so it
            ' carries whatever the table holds.
            tempData.Head.zip_error_kbn = GetString(hrow.Item("zip_error_kbn"))
            tempData.Head.comgyoshu_kbn = GetString(hrow.Item("comgyoshu_kbn"))
            tempData.Head.kamotsushohin_cd = GetString(hrow.Item("kamotsushohin_cd"))
            tempData.Head.tokushuyuso_kbn = GetString(hrow.Item("tokushuyuso_kbn"))
            tempData.Head.shiwake_no = GetString(hrow.Item("shiwake_no"))
            tempData.Head.haiten_cd = GetString(hrow.Item("haiten_cd"))
            tempData.Head.jigyoshoshishobako_kbn = GetString(hrow.Item("jigyoshoshishobako_kbn"))
            tempData.Head.chakuunchin_cd = GetString(hrow.Item("chakuunchin_cd"))
            ' shiharai_kbn and the tokuryokin_ and ryokin_ columns after it are copied as strings;
            ' no fare is calculated in this method, and ryokin_calc_error_kbn is whatever the row
            ' holds, with no branch on it.
            tempData.Head.shiharai_kbn = GetString(hrow.Item("shiharai_kbn"))
            tempData.Head.tokuryokin_sbt = GetString(hrow.Item("tokuryokin_sbt"))
            tempData.Head.ryokin_taikei_kbn = GetString(hrow.Item("ryokin_taikei_kbn"))
            tempData.Head.ryokin_sizeorjyuryo = GetString(hrow.Item("ryokin_sizeorjyuryo"))
            tempData.Head.ryokin_calc_kbn = GetString(hrow.Item("ryokin_calc_kbn"))
            tempData.Head.ryokin_calc_error_kbn = GetString(hrow.Item("ryokin_calc_error_kbn"))
            tempData.Head.shohizei_bear_kbn = GetString(hrow.Item("shohizei_bear_kbn"))
            tempData.Head.shohizei_calc_kbn = GetString(hrow.Item("shohizei_calc_kbn"))
            tempData.Head.hikikaekin_calc_sbt = GetString(hrow.Item("hikikaekin_calc_sbt"))
            ' sashidashi_ken_jis and sashidashi_shiku_jis are separate columns read independently
            ' of sashidashi_zip; nothing here derives either of them from the zip.
            tempData.Head.sashidashi_zip = GetString(hrow.Item("sashidashi_zip"))
            tempData.Head.sashidashi_ken_jis = GetString(hrow.Item("sashidashi_ken_jis"))
            tempData.Head.sashidashi_shiku_jis = GetString(hrow.Item("sashidashi_shiku_jis"))
            tempData.Head.chitai_kbn = GetString(hrow.Item("chitai_kbn"))
            tempData.Head.kofu_sbt = GetString(hrow.Item("kofu_sbt"))
            tempData.Head.kanyusya_nm = GetString(hrow.Item("kanyusya_nm"))
            ' furikae_account and sogo_account go through GetString like every other column; this
            ' method has no separate step for them.
            tempData.Head.furikae_account = GetString(hrow.Item("furikae_account"))
            tempData.Head.sogo_account = GetString(hrow.Item("sogo_account"))
            ' matome_sokin_amn and matome_sokin_kingaku form the same kind of pair as the
            ' daibiki_shinasokin columns, and both are copied without one being derived from the
            ' other.
            tempData.Head.matome_sokin_amn = GetString(hrow.Item("matome_sokin_amn"))
            tempData.Head.matome_sokin_kingaku = GetString(hrow.Item("matome_sokin_kingaku"))
            tempData.Head.matome_kakikomi_ymd = GetString(hrow.Item("matome_kakikomi_ymd"))
            tempData.Head.matome_nyukin_ymd = GetString(hrow.Item("matome_nyukin_ymd"))
            tempData.Head.matome_keiri_ymd = GetString(hrow.Item("matome_keiri_ymd"))
            tempData.Head.matome_kessai_sbt = GetString(hrow.Item("matome_kessai_sbt"))
            ' Each _ymd column from here through daibikisokin_sagyo_ymd is read on its own, so a
            ' blank in one has no effect on how the others are loaded.
            tempData.Head.torikomi_ymd = GetString(hrow.Item("torikomi_ymd"))
            tempData.Head.saki_renkeijushin_ymd = GetString(hrow.Item("saki_renkeijushin_ymd"))
            tempData.Head.syuyaku_ymd = GetString(hrow.Item("syuyaku_ymd"))
            tempData.Head.saki_renkeisoshin_ymd = GetString(hrow.Item("saki_renkeisoshin_ymd"))
            tempData.Head.okuriprint_ymd = GetString(hrow.Item("okuriprint_ymd"))
            tempData.Head.hikaeprint_ymd = GetString(hrow.Item("hikaeprint_ymd"))
            tempData.Head.yoyakumake_ymd = GetString(hrow.Item("yoyakumake_ymd"))
            tempData.Head.khikiukemake_ymd = GetString(hrow.Item("khikiukemake_ymd"))
            tempData.Head.tsuiseki_no_ymd = GetString(hrow.Item("tsuiseki_no_ymd"))
            tempData.Head.tsuiseki_no_ymd = GetString(hrow.Item("tsuiseki_no_ymd"))
            tempData.Head.unchincalc_ymd = GetString(hrow.Item("unchincalc_ymd"))
            tempData.Head.todoke_mailmake_ymd = GetString(hrow.Item("todoke_mailmake_ymd"))
            tempData.Head.goirai_mailsoshin_ymd = GetString(hrow.Item("goirai_mailsoshin_ymd"))
            tempData.Head.sashidashiprint_ymd = GetString(hrow.Item("sashidashiprint_ymd"))
            tempData.Head.juryosyoprint_ymd = GetString(hrow.Item("juryosyoprint_ymd"))
            ' juryosyo_id sits among the _ymd columns but is copied the same way, by its own
            ' column name.
            tempData.Head.juryosyo_id = GetString(hrow.Item("juryosyo_id"))
            tempData.Head.oguchifdmake_ymd = GetString(hrow.Item("oguchifdmake_ymd"))
            tempData.Head.okuripreprint_ymd = GetString(hrow.Item("okuripreprint_ymd"))
            tempData.Head.khikiuke_sagyo_ymd = GetString(hrow.Item("khikiuke_sagyo_ymd"))
            tempData.Head.haikan_sagyo_ymd = GetString(hrow.Item("haikan_sagyo_ymd"))
            tempData.Head.jiko_sagyo_ymd = GetString(hrow.Item("jiko_sagyo_ymd"))
            tempData.Head.daibikisokin_sagyo_ymd = GetString(hrow.Item("daibikisokin_sagyo_ymd"))
            ' hai_statussyuyaku_cd and hai_statusmeisai_cd are header columns; the detail loop
            ' reads no status column, so Detail entries carry no status of their own.
            tempData.Head.hai_statussyuyaku_cd = GetString(hrow.Item("hai_statussyuyaku_cd"))
            tempData.Head.hai_statusmeisai_cd = GetString(hrow.Item("hai_statusmeisai_cd"))
            tempData.Head.syukkamotosaki_kbn = GetString(hrow.Item("syukkamotosaki_kbn"))
            ' input_kbn and input_hojo_kbn, like unchin_siyo_kbn and yumail_spsiyo_kbn below, are
            ' copied without branching; every column is loaded the same way whatever these codes
            ' hold.
            tempData.Head.input_kbn = GetString(hrow.Item("input_kbn"))
            tempData.Head.input_hojo_kbn = GetString(hrow.Item("input_hojo_kbn"))
            tempData.Head.unchin_siyo_kbn = GetString(hrow.Item("unchin_siyo_kbn"))
            tempData.Head.yumail_spsiyo_kbn = GetString(hrow.Item("yumail_spsiyo_kbn"))
            ' The trans_ columns parallel earlier ones such as daibiki_shinadai_kingaku,
            ' shohin_jyuryo_amn and shikii_jyuryo; both sets are copied from the row, and neither
            ' is produced from the other here.
            tempData.Head.trans_sokosu_suryo = GetString(hrow.Item("trans_sokosu_suryo"))
            tempData.Head.trans_fukusuko_suryo = GetString(hrow.Item("trans_fukusuko_suryo"))
            tempData.Head.trans_daibiki_shinadai_kingaku = GetString(hrow.Item("trans_daibiki_shinadai_kingaku"))
            tempData.Head.trans_daibiki_shinashohizei_kingaku = GetString(hrow.Item("trans_daibiki_shinashohizei_kingaku"))
            tempData.Head.trans_kamotsu_amn = GetString(hrow.Item("trans_kamotsu_amn"))
            tempData.Head.trans_shohin_jyuryo = GetString(hrow.Item("trans_shohin_jyuryo"))
            tempData.Head.trans_shikii_jyuryo = GetString(hrow.Item("trans_shikii_jyuryo"))
            tempData.Head.trans_songaiyosyo_amn = GetString(hrow.Item("trans_songaiyosyo_amn"))
            ' The value of this column and of every other column is copied as stored, so the
            ' row is loaded whatever it holds.
            tempData.Head.del_kbn = GetString(hrow.Item("del_kbn"))
            ' toroku_ymd, koshin_ymd and the koshin_login_ ids are read here for the header, and
            ' columns with the same names are read again from each detail row, so Head and each
            ' Detail entry keep their own values.
            tempData.Head.toroku_ymd = GetString(hrow.Item("toroku_ymd"))
            tempData.Head.koshin_ymd = GetString(hrow.Item("koshin_ymd"))
            tempData.Head.koshin_login_group_id = GetString(hrow.Item("koshin_login_group_id"))
            tempData.Head.koshin_login_user_id = GetString(hrow.Item("koshin_login_user_id"))
            ' The cvs_ columns are copied as a group whatever cvs_hanbetsu_cd holds, so they are
            ' loaded for every header row.
            tempData.Head.yoyaku_shikibetsu_cd = GetString(hrow.Item("yoyaku_shikibetsu_cd"))
            tempData.Head.cvs_hanbetsu_cd = GetString(hrow.Item("cvs_hanbetsu_cd"))
            tempData.Head.cvs_gyosya_cd = GetString(hrow.Item("cvs_gyosya_cd"))
            tempData.Head.cvs_cvs_cd = GetString(hrow.Item("cvs_cvs_cd"))
            tempData.Head.cvs_cvs_nm = GetString(hrow.Item("cvs_cvs_nm"))
            tempData.Head.cvs_tenpo_cd = GetString(hrow.Item("cvs_tenpo_cd"))
            tempData.Head.cvs_tenpo_nm = GetString(hrow.Item("cvs_tenpo_nm"))
            tempData.Head.cvs_ninsho_no = GetString(hrow.Item("cvs_ninsho_no"))
            ' The matome_shina columns parallel the daibiki_shina columns earlier in the block;
            ' each set is read from its own columns, and a value in one set is never carried over
            ' to the other within tempData.
            tempData.Head.matome_shinadai_kingaku = GetString(hrow.Item("matome_shinadai_kingaku"))
            tempData.Head.matome_shinashohizei_kingaku = GetString(hrow.Item("matome_shinashohizei_kingaku"))
            tempData.Head.matome_shinainshizei_kingaku = GetString(hrow.Item("matome_shinainshizei_kingaku"))
            tempData.Head.matome_shinakazei_kingaku = GetString(hrow.Item("matome_shinakazei_kingaku"))
            ' The field_yobi columns are read like the others, so they must also exist in
            ' dtHead or the Item lookup throws.
            tempData.Head.field_yobi01 = GetString(hrow.Item("field_yobi01"))
            ' As with free_biko, the number of field_yobi slots is fixed by these ten lines and
            ' the matching HeadRow properties.
            tempData.Head.field_yobi02 = GetString(hrow.Item("field_yobi02"))
            tempData.Head.field_yobi03 = GetString(hrow.Item("field_yobi03"))
            tempData.Head.field_yobi04 = GetString(hrow.Item("field_yobi04"))
            tempData.Head.field_yobi05 = GetString(hrow.Item("field_yobi05"))
            tempData.Head.field_yobi06 = GetString(hrow.Item("field_yobi06"))
            tempData.Head.field_yobi07 = GetString(hrow.Item("field_yobi07"))
            tempData.Head.field_yobi08 = GetString(hrow.Item("field_yobi08"))
            tempData.Head.field_yobi09 = GetString(hrow.Item("field_yobi09"))
            tempData.Head.field_yobi10 = GetString(hrow.Item("field_yobi10"))

            ' Declared here and not referenced again within the loop.
            Dim no As Integer = 1
            ' Detail rows are loaded only inside the header check. If dtHead has no rows, any
            ' rows in dtDetail are ignored. A Nothing dtDetail throws only when a header row
            ' exists. An empty dtDetail leaves Detail as an empty list.
            For Each rowD As DataRow In dtDetail.Rows
                ' A new instance per row keeps each list entry independent. Reusing one
                ' instance would make every entry point to the last row copied.
                Dim detail As New T070DpcPlnTrxBDw

                '2.明細部
                detail.m_Detail.com_member_id = GetString(rowD.Item("com_member_id"))
                ' The detail key columns come from each detail row itself, not from the
                ' header. No check here confirms that they match tempData.Head.
                detail.m_Detail.com_pc_id = GetString(rowD.Item("com_pc_id"))
                ' The detail login ids are looked up by the same names as the header ones but in
                ' rowD's table, so the query behind dtDetail must provide them too; otherwise
                ' rowD.Item throws, the loop stops, and Detail keeps only the entries added before
                ' that row while Head is already filled.
                detail.m_Detail.login_group_id = GetString(rowD.Item("login_group_id"))
                detail.m_Detail.login_user_id = GetString(rowD.Item("login_user_id"))
                ' No meisai_eda_no is read per detail row, so Detail entries carry kanri_no,
                ' meisai_no and syuyaku_kanri_no but not meisai_eda_no, and any code that pairs
                ' Detail entries with Head has only those three.
                detail.m_Detail.kanri_no = GetString(rowD.Item("kanri_no"))
                detail.m_Detail.meisai_no = GetString(rowD.Item("meisai_no"))
                detail.m_Detail.syuyaku_kanri_no = GetString(rowD.Item("syuyaku_kanri_no"))
                ' shohin_kingaku is copied, not computed from shohin_suryo and shohin_tanka; for
                ' example suryo "2" and tanka "500" with a stored kingaku "900" give a Detail
                ' entry holding "900".
                detail.m_Detail.shohin_cd = GetString(rowD.Item("shohin_cd"))
                detail.m_Detail.shohin_nm = GetString(rowD.Item("shohin_nm"))
                detail.m_Detail.shohin_suryo = GetString(rowD.Item("shohin_suryo"))
                ' shohin_jyuryo is per detail row, while the header has its own shohin_jyuryo_amn;
                ' no sum of detail weights is written back into Head.
                detail.m_Detail.shohin_jyuryo = GetString(rowD.Item("shohin_jyuryo"))
                detail.m_Detail.shohin_tanka = GetString(rowD.Item("shohin_tanka"))
                detail.m_Detail.shohin_kingaku = GetString(rowD.Item("shohin_kingaku"))
                ' shohin_biko01 to shohin_biko10 are ten fixed slots per detail row; because each
                ' row fills its own T070DpcPlnTrxBDw, remarks from one row never appear in the
                ' next row's entry.
                detail.m_Detail.shohin_biko01 = GetString(rowD.Item("shohin_biko01"))
                detail.m_Detail.shohin_biko02 = GetString(rowD.Item("shohin_biko02"))
                detail.m_Detail.shohin_biko03 = GetString(rowD.Item("shohin_biko03"))
                detail.m_Detail.shohin_biko04 = GetString(rowD.Item("shohin_biko04"))
                detail.m_Detail.shohin_biko05 = GetString(rowD.Item("shohin_biko05"))
                detail.m_Detail.shohin_biko06 = GetString(rowD.Item("shohin_biko06"))
                detail.m_Detail.shohin_biko07 = GetString(rowD.Item("shohin_biko07"))
                detail.m_Detail.shohin_biko08 = GetString(rowD.Item("shohin_biko08"))
                detail.m_Detail.shohin_biko09 = GetString(rowD.Item("shohin_biko09"))
                detail.m_Detail.shohin_biko10 = GetString(rowD.Item("shohin_biko10"))
                ' torikomi_syori_kbn is read only from the detail rows. The header block has
                ' no column of that name.
                detail.m_Detail.torikomi_syori_kbn = GetString(rowD.Item("torikomi_syori_kbn"))
                ' The detail audit columns are per row, so two Detail entries with the same key
                ' can carry different koshin_ymd values, and both are kept in loop order.
                detail.m_Detail.toroku_ymd = GetString(rowD.Item("toroku_ymd"))
                detail.m_Detail.koshin_ymd = GetString(rowD.Item("koshin_ymd"))
                detail.m_Detail.koshin_login_group_id = GetString(rowD.Item("koshin_login_group_id"))
                detail.m_Detail.koshin_login_user_id = GetString(rowD.Item("koshin_login_user_id"))

                ' Entries are appended in loop order. A detail table with duplicate rows
                ' produces duplicate entries, because nothing here removes duplicates.
                tempData.Detail.Add(detail)

            Next
        End If
    End Sub

#End Region


End Class
