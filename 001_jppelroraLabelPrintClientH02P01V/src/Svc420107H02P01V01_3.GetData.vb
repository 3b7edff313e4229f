' Builds the header and detail rows of a T070DpcPlnTrxData from the input panels of m_form, as
' part of the partial class Svc420107H02P01V01_3. GetData works through each user control in turn.
' It turns text boxes, radio buttons, check boxes and combo values into string codes, then copies
' each grid row into a T070DpcPlnTrxBDw detail, taking product remarks from the product master
' when the product is found there. Besides the form, it reads class members shared with the rest
' of the class: yuso_kosu and tempData for the recipient clearing rule, the m_cvs_* fields for
' pickup-point codes, and compareRow for fee amounts. These must therefore be set before it is
' called, and argFlg value 2 changes how the template number and recipient fields are filled.
Imports Byd
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Control
Imports jp.pelrora.LabelPrintClient.Common

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

#Region "検索処理"
    ''' <summary>
    ''' Fills the passed object in place from the form; ByRef lets the caller's variable see the
    ''' result even if the type is a structure. Detail is replaced with a new ArrayList first, so
    ''' calling this twice on the same object never accumulates detail rows. argFlg is only ever
    ''' compared with 2.
    ''' </summary>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        '#4316 2015/08/12 追加

        T070DpcPlnTrxData.Detail = New ArrayList
        ' A new detail object is created for each grid row in the loop below, while rowData and
        ' fullRowData are reused across iterations.
        Dim T070DpcPlnTrxBDw As T070DpcPlnTrxBDw
        Dim rowData As DataRow
        Dim fullRowData As DataRow
        ' input_kbn and yubin_sbt are fixed codes here: every record built by this method gets "3"
        ' and "0", whatever the form shows or argFlg says.
        T070DpcPlnTrxData.Head.input_kbn = "3"  '#4851

        ' The template number is written only when a template is selected; otherwise the field
        ' keeps whatever the passed object already held, unless the next check clears it.
        If m_form.cmbTemplate.SelectedValue IsNot Nothing Then
            'テンプレート番号
            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(m_form.cmbTemplate.SelectedValue)
        End If

        ' With argFlg 2 and no template selected, a template number carried in from the caller is
        ' wiped to Nothing; with any other argFlg it is left as it was.
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            ' テンプレート削除の場合、テンプレート削除
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If

        '明細番号
        T070DpcPlnTrxData.Head.meisai_no = "1"
        '明細枝番号
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"
        '郵便種別
        T070DpcPlnTrxData.Head.yubin_sbt = "0"  '#4851

        ' Dates typed with slashes are stored digits-only by removing every "/", and the reference
        ' numbers are copied verbatim, so empty text gives an empty string.
        With m_form.Ucl420107H02P01V01_Value_01_011
            '受付年月日
            T070DpcPlnTrxData.Head.uketsuke_ymd = .txtUketsuke_ymd.Text.Replace("/", "")
            '配送予定年月日
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            '配送予定時間区分
            If .rdoHaisoyoteitime_kbn1.Checked Then
                ' Only the first option checked stores YUPACK_KANYI; any other state, including
                ' neither button checked, falls to YUBIAN_KANYI.
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
            '出荷期限年月日
            T070DpcPlnTrxData.Head.syukka_kigen_ymd = .txtSyukka_kigen_ymd.Text.Replace("/", "")
            '到着期限年月日
            T070DpcPlnTrxData.Head.tochaku_kigen_ymd = .txtTochaku_kigen_ymd.Text.Replace("/", "")
            'お客様管理番号
            T070DpcPlnTrxData.Head.okyakusama_kanri_no = .txtOkyakusama_kanri_no.Text
            '注文番号
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            '追跡番号
            T070DpcPlnTrxData.Head.tsuiseki_no = .txtTsuiseki_no.Text
            '代表追跡番号
            T070DpcPlnTrxData.Head.daihyo_tsuiseki_no = .txtDaihyo_tsuiseki_no.Text
        End With

        ' The three payment radios are tested with separate Ifs and no Else, so if none is checked
        ' motochaku_sbt and daibiki_sbt keep their prior values. Only the 代引付 option sets
        ' daibiki_sbt to "1"; 元払 and 着払 both set it to "0" and differ only in motochaku_sbt, "0"
        ' versus "1".
        With m_form.Ucl420107H02P01V01_Value_02_021
            '元着払区分
            If .rdoMoto_sbt.Checked Then
                '元払
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                '代引種別
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If

            If .rdoChaku_sbt.Checked Then
                '着払
                T070DpcPlnTrxData.Head.motochaku_sbt = "1"
                '代引種別
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If

            If .rdoDaibiki_sbt.Checked Then
                '代引付
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                '代引種別
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If
            '書留/セキュリティ区分
            If .rdoKakitome_security_sbt0.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            Else
                ' Any state other than the first option checked stores "2", so this field only
                ' ever receives "0" or "2" from this method.
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"  '#4851
            End If
            '印字枚数
            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(.cmbPrint_no.SelectedValue)
            '損害要償額
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")

            '重量料区分(ラジオボタン)
            If .rdo_Jyuryo_sbt0.Checked Then
                ' The spare field field_yobi05 carries the weight-fee radio: "0" for the first
                ' option, "1" otherwise. The damage amount above drops commas, e.g. "1,000"
                ' becomes "1000".
                T070DpcPlnTrxData.Head.field_yobi05 = "0"
            Else
                T070DpcPlnTrxData.Head.field_yobi05 = "1"
            End If
        End With

        ' The two typed amounts drop thousands separators, e.g. "12,500" becomes "12500". The
        ' remaining amounts are read from members of the control through ToString rather than from
        ' text boxes, and the g-prefixed members are copied as they stand.
        With m_form.Ucl420107H02P01V01_Value_031
            '代引品代金額
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            '代引商品消費税金額
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")

            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString()

            '商品代金等金額
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString

            '代引総金区分
            T070DpcPlnTrxData.Head.daibiki_sokin_kbn = .gdaibiki_sokin_kbn
            '加入者名
            T070DpcPlnTrxData.Head.kanyusya_nm = .gkanyusya_nm
            '振替口座番号
            T070DpcPlnTrxData.Head.furikae_account = .gfurikae_account
            '総合口座番号
            T070DpcPlnTrxData.Head.sogo_account = .gsogo_account
        End With

        With m_form.Ucl420107H02P01V01_Value_131
            '空港利用区分
            If .rdoKukoriyo_kbn0.Checked Then
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "1"
            End If

            ' The combo value packs three comma-separated parts, mapped in order to
            ' kuko_delvrydaynumutlmapIds, kuko_delvrydaynumpslnum and kuko_delvrydaynumobscod;
            ' "A,B,C" sets them to "A", "B" and "C". Indexing sp(1) and sp(2) requires the value
            ' to hold at least three parts.
            Dim obj As String = DBHelper.GetString(.cmbKuko_delvrydaynumutlmapIds.SelectedValue)

            Dim sp() As String

            If Not obj.Equals(String.Empty) Then
                sp = obj.Split(","c)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = sp(0)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = sp(1)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = sp(2)
            Else
                ' With no selection, all three airport delivery fields become Nothing rather than
                ' empty strings.
                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = Nothing
            End If

            '利用便名
            T070DpcPlnTrxData.Head.riyobin_nm = .txtRiyobin_nm.Text
            'レジャー区分
            T070DpcPlnTrxData.Head.leisure_kbn = DBHelper.GetString(.cmbLeisure_kbn.SelectedValue)
            'プレー年月日
            T070DpcPlnTrxData.Head.play_ymd = .txtPlay_ymd.Text.Replace("/", "")
            'プレー時
            T070DpcPlnTrxData.Head.play_hh = DBHelper.GetString(.cmbPlay_hh.SelectedValue)

            'クラブ本数
            T070DpcPlnTrxData.Head.club_honsu = .txtClub_honsu.Text
            '袋詰年月日
            T070DpcPlnTrxData.Head.fukurosyuka_ymd = .txtFukurosyuka_ymd.Text.Replace("/", "")

        End With

        With m_form.Ucl420107H02P01V01_Value_141
            '届け先取りまとめグループコード
            T070DpcPlnTrxData.Head.todoke_group_cd = .txtTodoke_group_cd.Text
        End With

        With m_form.Ucl420107H02P01V01_Value_041
            ' Recipient fields are cleared only when argFlg is 2, yuso_kosu is 2 or more and tempData
            ' has a group code; this reads the yuso_kosu and tempData members, not this form's own
            ' controls. `And` does not short-circuit, so tempData.Head must be set even when
            ' argFlg is not 2.
            If argFlg = 2 _
                And DBHelper.GetInt(yuso_kosu) >= 2 _
                And tempData.Head.todoke_group_cd <> "" Then
                ' When the clearing rule holds, every recipient field is set to Nothing, including
                ' the mail flags, shiwake_no and haiten_cd, so nothing typed in the recipient
                ' panel reaches the record. Otherwise the Else branch copies them, stripping "_"
                ' and "-" from the postal code.
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = Nothing
                T070DpcPlnTrxData.Head.todoke_mail1_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_mail2_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = Nothing
                T070DpcPlnTrxData.Head.shiwake_no = Nothing
                T070DpcPlnTrxData.Head.haiten_cd = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = Nothing
            Else
                '届け先郵便番号
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = .txtTodoke_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
                '届け先住所１
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                '届け先住所２
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                '届け先住所３
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                '届け先１名称
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                '届け先２名称
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                '届け先敬称区分
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                '届け先顧客キーコード
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                '届け先電話番号
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                'メールアドレス1
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text
                '郵便局止め区分
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked = True, "1", "0"))
                '届け先局留番号
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip
                ''届け先取扱局舎名
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text
                ' These three values come from members of the control rather than from its text
                ' boxes.
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd

                ' Each mail-notification radio pair stores "0" for the first option and "1" in any
                ' other state, including when neither button is checked.
                If .rdoTodoke_kyokudomemail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "1"
                End If

                If .rdoTodoke_haitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "1"
                End If

                If .rdoTodoke_saihaitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "1"
                End If
            End If
        End With

        ' Postal codes drop the mask placeholder "_" and hyphens, so "100-0001" becomes "1000001".
        ' Check boxes become "1" or "0" through IIf, and the requester mail flag follows the same
        ' "0"/"1" radio rule as the recipient ones.
        With m_form.Ucl420107H02P01V01_Value_051
            'ご依頼者住所同一区分
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked = True, "1", "0"))
            'ご依頼者郵便番号
            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = .txtGoirai_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
            'ご依頼者住所１
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
            'ご依頼者住所２
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
            'ご依頼者住所３
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
            'ご依頼者名１称
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
            'ご依頼者２名称
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
            'ご依頼者敬称区分
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
            'ご依頼者客キーコード
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
            'ご依頼者電話番号
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text
            'メールアドレス1
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text
            '#4238 2015/8/31 Upd Start
            '依頼主・届け先メール区分
            If .rdoGoirai_todokemail_kbn0.Checked Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
            '依頼主・届け先はがき区分
            '7月度ではイレギュラー対応のため付与しない
            T070DpcPlnTrxData.Head.goirai_todokehagaki_kbn = "0"    '常時0
            '#4238 2015/8/31 Upd End
        End With
        With m_form.Ucl420107H02P01V01_Value_061
            '記事１名称
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text
            '記事２名称
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text

        End With

        With m_form.Ucl420107H02P01V01_Value_151
            'セット商品コード
            T070DpcPlnTrxData.Head.setshohin_cd = .txtSetshohin_cd.Text
            '連番(セット商品区分)
            T070DpcPlnTrxData.Head.setshohin_kbn = DBHelper.GetString(.cmbSetshohin_kbn.SelectedValue)
        End With

        ' Each handling check box maps unchecked to "0" and checked to "1". over_25kg_kbn is fixed
        ' at "0" whatever the form shows, yuso_kosu drops commas, and field_yobi07 receives the
        ' order date, trimmed and with slashes removed.
        With m_form.Ucl420107H02P01V01_Value_07_021
            '割れ物区分
            If Not .chkWaremono_kbn.Checked Then
                T070DpcPlnTrxData.Head.waremono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.waremono_kbn = "1"
            End If
            '瓶類区分
            If Not .chkBinrui_kbn.Checked Then
                T070DpcPlnTrxData.Head.binrui_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.binrui_kbn = "1"
            End If
            '下積厳禁区分
            If Not .chkShitadumi_ng_kbn.Checked Then
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "1"
            End If

            '生物区分
            If Not .chkNamamono_kbn.Checked Then
                T070DpcPlnTrxData.Head.namamono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.namamono_kbn = "1"
            End If
            '逆さま厳禁区分
            If Not .chkSakasama_ng_kbn.Checked Then
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "1"
            End If
            '25Kg超過区分
            T070DpcPlnTrxData.Head.over_25kg_kbn = "0"
            'サイズ区分
            T070DpcPlnTrxData.Head.size_kbn = DBHelper.GetString(.cmbSize_kbn.SelectedValue)

            ' The three horei_sbt radios are tested in turn without Else, so the last checked one
            ' wins, and none checked leaves the prior value in place.
            If .rdoHorei_sbt0.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "0"
            End If

            If .rdoHorei_sbt1.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "1"
            End If
            If .rdoHorei_sbt2.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "2"
            End If
            '輸送個数
            T070DpcPlnTrxData.Head.yuso_kosu = .txtYuso_kosu.Text.Replace(",", "")
            '引換金額集約区分
            If .chkHikikaekin_syuyaku_kbn.Checked Then
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "1"
            Else
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "0"
            End If
            'オーダー日（予備７に編集)
            T070DpcPlnTrxData.Head.field_yobi07 = DBHelper.GetString(.txtOrder_ymd.Text).Trim.Replace("/", String.Empty)

        End With

        ' Each grid row becomes one detail, with meisai_no numbered from 1 in row order and the
        ' numeric columns stripped of commas. DataSource must be a DataTable for the DirectCast.
        ' With no DataSource the loop is skipped, no details are added and sou_kosu becomes "0".
        With m_form.Ucl420107H02P01V01_Value_171
            ' sousuryo totals shohin_suryo over all rows after removing commas: quantities "1,200"
            ' and "3" give 1203, stored as sou_kosu after the loop.
            Dim sousuryo As Integer = 0
            '明細
            Dim rowNUmber As Integer = 1
            If Not .frgGrid.DataSource Is Nothing Then
                For Each rowData In DirectCast(.frgGrid.DataSource, DataTable).Rows
                    T070DpcPlnTrxBDw = New T070DpcPlnTrxBDw
                    T070DpcPlnTrxBDw.m_Detail.meisai_no = DBHelper.GetString(rowNUmber)
                    T070DpcPlnTrxBDw.m_Detail.shohin_cd = DBHelper.GetString(rowData.Item("shohin_cd"))
                    T070DpcPlnTrxBDw.m_Detail.shohin_nm = DBHelper.GetString(rowData.Item("shohin_nm"))
                    T070DpcPlnTrxBDw.m_Detail.shohin_suryo = DBHelper.GetString(rowData.Item("shohin_suryo")).Replace(",", "")
                    T070DpcPlnTrxBDw.m_Detail.shohin_jyuryo = DBHelper.GetString(rowData.Item("shohin_jyuryo")).Replace(",", "")
                    T070DpcPlnTrxBDw.m_Detail.shohin_tanka = DBHelper.GetString(rowData.Item("shohin_tanka")).Replace(",", "")
                    T070DpcPlnTrxBDw.m_Detail.shohin_kingaku = DBHelper.GetString(rowData.Item("shohin_kingaku")).Replace(",", "")
                    ''#4454　消費税情報追加
                    T070DpcPlnTrxBDw.m_Detail.tax_rate_kbn = DBHelper.GetString(rowData.Item("tax_rate_kbn")).Trim


                    '↓↓2014/11/13 ADD BEGIN
                    '明細項目の商品備考は以降の手順に記載します
                    fullRowData = T070PdtMst.FindByPrimaryKeyNotSetShohin(T070DpcPlnTrxBDw.m_Detail.shohin_cd, Nothing)

                    ' When the product code is found in the master, all ten remarks come from the
                    ' master row and override the grid's own remark columns; a DBNull column turns
                    ' into an empty string through ToString. Only a lookup that returns Nothing
                    ' falls back to the grid values.
                    If fullRowData IsNot Nothing Then
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko01 = fullRowData("shohin_biko01").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko02 = fullRowData("shohin_biko02").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko03 = fullRowData("shohin_biko03").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko04 = fullRowData("shohin_biko04").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko05 = fullRowData("shohin_biko05").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko06 = fullRowData("shohin_biko06").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko07 = fullRowData("shohin_biko07").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko08 = fullRowData("shohin_biko08").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko09 = fullRowData("shohin_biko09").ToString()
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko10 = fullRowData("shohin_biko10").ToString()
                    Else
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko01 = DBHelper.GetString(rowData.Item("shohin_biko01"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko02 = DBHelper.GetString(rowData.Item("shohin_biko02"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko03 = DBHelper.GetString(rowData.Item("shohin_biko03"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko04 = DBHelper.GetString(rowData.Item("shohin_biko04"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko05 = DBHelper.GetString(rowData.Item("shohin_biko05"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko06 = DBHelper.GetString(rowData.Item("shohin_biko06"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko07 = DBHelper.GetString(rowData.Item("shohin_biko07"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko08 = DBHelper.GetString(rowData.Item("shohin_biko08"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko09 = DBHelper.GetString(rowData.Item("shohin_biko09"))
                        T070DpcPlnTrxBDw.m_Detail.shohin_biko10 = DBHelper.GetString(rowData.Item("shohin_biko10"))
                    End If
                    '↑↑2014/11/13 ADD END


                    '明細情報Convert
                    T070DpcPlnTrxData.Detail.Add(T070DpcPlnTrxBDw)

                    ' rowNUmber advances only after the detail is added, so meisai_no always
                    ' matches the detail's position in Detail, counting from 1.
                    rowNUmber = rowNUmber + 1

                    '総数量加算
                    sousuryo = sousuryo + DBHelper.GetInt(DBHelper.GetString(rowData.Item("shohin_suryo")).Replace(",", ""))
                Next
            End If

            'ヘッダー情報へ設定する
            '総個数
            T070DpcPlnTrxData.Head.sou_kosu = DBHelper.GetString(sousuryo)

        End With

        With m_form.Ucl420107H02P01V01_Value_081
            '配達指定年月日
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            '配達指定時間帯区分
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
            '留置期間
            T070DpcPlnTrxData.Head.tomeoki_kikan = DBHelper.GetString(.cmbTomeoki_kikan.SelectedValue)

            ' A checked pickup-point box sets service code "6" and takes the three codes from the
            ' combos. Otherwise, codes passed into the class through the m_cvs_* fields take
            ' priority; when m_cvs_hanbetsu_cd is empty, the service code is "0" and the other
            ' three are empty strings.
            If CBool(.chkShiteibasyo_Flg.Checked) = True Then
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
                ''業者コード
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = DBHelper.GetString(.cmbShiteibasyo_kibou1.SelectedValue)
                'CVS CODE
                T070DpcPlnTrxData.Head.cvs_cvs_cd = DBHelper.GetString(.cmbShiteibasyo_kibou2.SelectedValue)
                '店舗コード
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = DBHelper.GetString(.cmbShiteibasyo_chime.SelectedValue)
            Else
                If m_cvs_hanbetsu_cd <> String.Empty Then
                    '### パラメータで渡ってきたCVS関連情報を設定する。
                    '   (修正合わせ用 申請書再配達用の対応)
                    '---------------------------------------------------------------
                    ''サービス判別コード
                    T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = m_cvs_hanbetsu_cd
                    ''業者コード
                    T070DpcPlnTrxData.Head.cvs_gyosya_cd = m_cvs_gyosya_cd
                    'CVS CODE
                    T070DpcPlnTrxData.Head.cvs_cvs_cd = m_cvs_cvs_cd
                    '店舗コード
                    T070DpcPlnTrxData.Head.cvs_tenpo_cd = m_cvs_tenpo_cd
                Else
                    T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
                    T070DpcPlnTrxData.Head.cvs_gyosya_cd = ""
                    T070DpcPlnTrxData.Head.cvs_cvs_cd = ""
                    T070DpcPlnTrxData.Head.cvs_tenpo_cd = ""
                End If
            End If
        End With

        ' The discount radios are tested one after another without Else, so a later checked one
        ' wins and none checked leaves both flags unchanged. rdoWari_kbn0 sets both to "0", and
        ' each of the other two sets exactly one flag to "1".
        With m_form.Ucl420107H02P01V01_Value_091
            '　YuPack用。割引値設定
            If .rdoYupack_doitsuwari_kbn.Checked Then
                '　一律_区分
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "1"
                '　幅広_区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If
            If .rdoYupack_fukusuwari_kbn.Checked Then
                '　一律_区分
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                '　幅広_区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "1"
            End If
            If .rdoWari_kbn0.Checked Then
                '　一律_区分
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                '　幅広_区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If
        End With

        ' The ten free remark text boxes are copied one to one, without trimming.
        With m_form.Ucl420107H02P01V01_Value_161  '#4316 2015/08/12  追加
            'フリー備考１～１０ 追加
            T070DpcPlnTrxData.Head.free_biko01 = .txtFree_biko01.Text
            T070DpcPlnTrxData.Head.free_biko02 = .txtFree_biko02.Text
            T070DpcPlnTrxData.Head.free_biko03 = .txtFree_biko03.Text
            T070DpcPlnTrxData.Head.free_biko04 = .txtFree_biko04.Text
            T070DpcPlnTrxData.Head.free_biko05 = .txtFree_biko05.Text
            T070DpcPlnTrxData.Head.free_biko06 = .txtFree_biko06.Text
            T070DpcPlnTrxData.Head.free_biko07 = .txtFree_biko07.Text
            T070DpcPlnTrxData.Head.free_biko08 = .txtFree_biko08.Text
            T070DpcPlnTrxData.Head.free_biko09 = .txtFree_biko09.Text
            T070DpcPlnTrxData.Head.free_biko10 = .txtFree_biko10.Text

        End With
        '共通部品情報をヘッダー情報へ設定する。
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
        ' The fee amounts from unchin_amn through ryosyu_amn are taken from compareRow, not from
        ' the form. compareRow must therefore be populated before GetData runs, or these fields
        ' copy whatever it happens to hold.
        T070DpcPlnTrxData.Head.fukurounchin_amn = compareRow.Head.fukurounchin_amn
        T070DpcPlnTrxData.Head.kihonryokin_amn = compareRow.Head.kihonryokin_amn
        T070DpcPlnTrxData.Head.warimashi_amn = compareRow.Head.warimashi_amn
        T070DpcPlnTrxData.Head.horei_amn = compareRow.Head.horei_amn
        T070DpcPlnTrxData.Head.waribiki_amn = compareRow.Head.waribiki_amn
        T070DpcPlnTrxData.Head.yuubinsyokei_amn = compareRow.Head.yuubinsyokei_amn
        T070DpcPlnTrxData.Head.daibiki_hikikae_amn = compareRow.Head.daibiki_hikikae_amn
        T070DpcPlnTrxData.Head.chosei_amn = compareRow.Head.chosei_amn
        T070DpcPlnTrxData.Head.sonota_amn = compareRow.Head.sonota_amn
        T070DpcPlnTrxData.Head.unchinshohizei_amn = compareRow.Head.unchinshohizei_amn
        T070DpcPlnTrxData.Head.ryosyu_amn = compareRow.Head.ryosyu_amn
        'IKE内部パラメータ設定
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = compareRow.Head.todoke_kokyaku_jis
        ' The recipient and requester JIS values also come from compareRow rather than from any
        ' control on the form.
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = compareRow.Head.goirai_kokyaku_jis
        ' getDaibikiMatomeKbn receives the whole filled object, so this call stays last, after
        ' every header field it may read has been set.
        T070DpcPlnTrxData.Head.daibiki_matome_kbn = Me.getDaibikiMatomeKbn(T070DpcPlnTrxData)

    End Sub

#End Region

End Class
