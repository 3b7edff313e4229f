' GetData copies every entry on the label form's panels into the header and detail list of one
' T070DpcPlnTrxData record, one panel at a time from top to bottom. Some header fields get fixed
' values, most take text or selected values from the panel controls, and the product grid becomes
' the Detail list along with a summed quantity. The method also reads class members it does not
' set: m_form, tempData and yuso_kosu for the recipient rule, the m_cvs_* fields for the
' pickup-point codes, and compareRow for all charge amounts. compareRow and tempData must
' therefore be set before it runs. getDaibikiMatomeKbn runs last, on the record as filled so far.
Imports System.Data.SqlClient
Imports Byd
Imports Byd.Connection
Imports Byd.Connection.DBHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Util
Imports Byd.ValueCheck
Partial Public Class Svc420107H02P01V01_5 : Inherits ServiceBase
#Region "データ取得処理 ＜H02-1-5＞"
    ''' <summary>
    ''' The caller's record is changed in place. argFlg is tested only against 2: with 2, an empty
    ''' template selection clears template_no, and the recipient block can be blanked. With any
    ''' other value, neither of these happens.
    ''' </summary>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)


        'リストの初期化
        T070DpcPlnTrxData.Detail = New ArrayList

        '入力区分
        T070DpcPlnTrxData.Head.input_kbn = "5"

        'テンプレートNo 
        If m_form.cmbTemplate.SelectedValue IsNot Nothing Then
            T070DpcPlnTrxData.Head.template_no = GetString(m_form.cmbTemplate.SelectedValue)
        End If
        ' If no template is selected and argFlg is not 2, template_no keeps whatever value the
        ' record already held.
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If
        '明細番号 
        T070DpcPlnTrxData.Head.meisai_no = "1"
        '明細枝番号
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"
        '郵便種別
        T070DpcPlnTrxData.Head.yubin_sbt = "0"

        Dim motoMember As String
        Dim motoArr As String()
        Dim sakiMember As String
        Dim sakiArr As String()
        Dim kukoIds As String
        Dim kukoArr As String()
        Dim rowNo As Integer
        Dim totalKosu As Integer
        Dim row As DataRow
        Dim detail As T070DpcPlnTrxBDw
        Dim pdtRow As DataRow

        'UC200 元担当者
        With m_form.Ucl420107H02P01V01_Value_101
            ' SyukaSakiReset runs before either member combo is read, so anything it changes is
            ' already in place when those values are copied.
            SyukaSakiReset()
            motoMember = GetString(.cmbMoto_commember_id.SelectedValue)
            If Not motoMember.Equals(String.Empty) Then
                ' The combo value packs three comma-separated parts in a fixed order: member id,
                ' PC id, login user id. "A,B,C" gives A, B and C. Parts after the third are
                ' ignored, and a value with fewer than three parts throws on the missing index.
                motoArr = motoMember.Split(","c)
                T070DpcPlnTrxData.Head.moto_commember_id = motoArr(0)
                T070DpcPlnTrxData.Head.moto_pc_id = motoArr(1)
                T070DpcPlnTrxData.Head.moto_login_user_id = motoArr(2)
            Else
                ' An empty selection clears all three ids, so values from an earlier selection
                ' cannot remain in the record.
                T070DpcPlnTrxData.Head.moto_commember_id = Nothing
                T070DpcPlnTrxData.Head.moto_pc_id = Nothing
                T070DpcPlnTrxData.Head.moto_login_user_id = Nothing
            End If
        End With

        '先担当者・出荷日
        With m_form.Ucl420107H02P01V01_Value_11_011
            sakiMember = GetString(.cmbSaki_com_member_id.SelectedValue)
            If Not sakiMember.Equals(String.Empty) Then
                ' This uses the same three-part layout as the source member: "X,Y,Z" becomes
                ' member X, PC Y and login user Z.
                sakiArr = sakiMember.Split(","c)
                T070DpcPlnTrxData.Head.saki_com_member_id = sakiArr(0)
                T070DpcPlnTrxData.Head.saki_com_pc_id = sakiArr(1)
                T070DpcPlnTrxData.Head.saki_login_user_id = sakiArr(2)
            Else
                T070DpcPlnTrxData.Head.saki_com_member_id = Nothing
                T070DpcPlnTrxData.Head.saki_com_pc_id = Nothing
                T070DpcPlnTrxData.Head.saki_login_user_id = Nothing
            End If
            ' This checkbox maps to "1" or "2", not to "1" or "0" like the other checkboxes.
            If .chkSyuka_kibou_kbn.Checked Then
                T070DpcPlnTrxData.Head.syuka_kibou_kbn = "1"
            Else
                T070DpcPlnTrxData.Head.syuka_kibou_kbn = "2"
            End If
            ' Slashes are removed from every date field in this method, so a slash-separated date
            ' is stored as digits only.
            T070DpcPlnTrxData.Head.syuka_ymd = .txtSyuka_ymd.Text.Replace("/", "")
            ' The first zone radio maps to YUPACK_KANYI and any other choice to YUBIAN_KANYI. The
            ' delivery-time choice at 93 follows the same rule.
            If .rdoSyuka_zon_kbn1.Checked Then
                T070DpcPlnTrxData.Head.syuka_zon_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.syuka_zon_kbn = YUBIAN_KANYI
            End If
        End With

        '引受日・お客様管理No
        With m_form.Ucl420107H02P01V01_Value_01_011
            T070DpcPlnTrxData.Head.uketsuke_ymd = .txtUketsuke_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            If .rdoHaisoyoteitime_kbn1.Checked Then
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
            T070DpcPlnTrxData.Head.syukka_kigen_ymd = .txtSyukka_kigen_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.tochaku_kigen_ymd = .txtTochaku_kigen_ymd.Text.Replace("/", "")
            ' The customer control, order, tracking and lead tracking numbers are copied exactly
            ' as typed, with no trimming or stripping.
            T070DpcPlnTrxData.Head.okyakusama_kanri_no = .txtOkyakusama_kanri_no.Text
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            T070DpcPlnTrxData.Head.tsuiseki_no = .txtTsuiseki_no.Text
            T070DpcPlnTrxData.Head.daihyo_tsuiseki_no = .txtDaihyo_tsuiseki_no.Text
        End With

        '元着・代引・書留・帳票
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' These are three independent Ifs: Moto gives 0/0, Chaku gives 1/0 and Daibiki gives
            ' 0/1 for motochaku_sbt/daibiki_sbt. If none is checked, both fields keep their
            ' previous values.
            If .rdoMoto_sbt.Checked Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If
            If .rdoChaku_sbt.Checked Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "1"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If
            If .rdoDaibiki_sbt.Checked Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If
            ' The registered-mail type is only ever "0" or "2" here.
            If .rdoKakitome_security_sbt0.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If
            T070DpcPlnTrxData.Head.print_no = GetString(.cmbPrint_no.SelectedValue)
            ' Thousands separators are removed, so "10,000" is stored as "10000".
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")
            ' field_yobi05 holds the weight-type choice: "0" for the first radio and "1"
            ' otherwise.
            If .rdo_Jyuryo_sbt0.Checked Then
                T070DpcPlnTrxData.Head.field_yobi05 = "0"
            Else
                T070DpcPlnTrxData.Head.field_yobi05 = "1"
            End If
        End With

        '代引品代等
        With m_form.Ucl420107H02P01V01_Value_031
            ' The first two amounts come from text boxes with commas removed. The other four come
            ' from properties of the panel, converted with ToString.
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString()
        End With

        '空港利用・レジャー
        With m_form.Ucl420107H02P01V01_Value_131
            If .rdoKukoriyo_kbn0.Checked Then
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "1"
            End If
            ' This combo uses the same comma-packed three-part layout as the member combos. An
            ' empty value clears all three airport fields.
            kukoIds = GetString(.cmbKuko_delvrydaynumutlmapIds.SelectedValue)
            If Not kukoIds.Equals(String.Empty) Then
                kukoArr = kukoIds.Split(","c)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = kukoArr(0)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = kukoArr(1)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = kukoArr(2)
            Else
                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = Nothing
            End If
            T070DpcPlnTrxData.Head.riyobin_nm = .txtRiyobin_nm.Text
            T070DpcPlnTrxData.Head.leisure_kbn = GetString(.cmbLeisure_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.play_ymd = .txtPlay_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.play_hh = GetString(.cmbPlay_hh.SelectedValue)
            T070DpcPlnTrxData.Head.club_honsu = .txtClub_honsu.Text
            T070DpcPlnTrxData.Head.fukurosyuka_ymd = .txtFukurosyuka_ymd.Text.Replace("/", "")
        End With

        '届け先グループ
        With m_form.Ucl420107H02P01V01_Value_141
            ' The group code is saved to the record here. The blanking rule below reads tempData's
            ' group code, not this value.
            T070DpcPlnTrxData.Head.todoke_group_cd = .txtTodoke_group_cd.Text
        End With

        '届け先
        With m_form.Ucl420107H02P01V01_Value_041
            ' The recipient block is blanked only when all three hold: argFlg is 2, the member
            ' yuso_kosu is 2 or more, and tempData has a group code. The group code is read
            ' from tempData, not from the value assigned to this record just above. Because
            ' "And" does not short-circuit, tempData.Head must exist on every call.
            If Not (argFlg = 2 And GetInt(yuso_kosu) >= 2 And Not tempData.Head.todoke_group_cd = "") Then
                ' The postcode loses its input-mask underscores and its hyphen: "123-4567" becomes
                ' "1234567", and a half-filled "123-____" becomes "123".
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = .txtTodoke_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text
                ' IIf returns an Object, which GetString turns into the "1" or "0" string.
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = GetString(IIf(.chkTodoke_kyokudome_kbn.Checked, "1", "0"))
                ' The post-office hold postcode and address come from panel properties, while the
                ' branch name is taken from the text box named for the hold postcode.
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd
                ' Each of the three notification radios gives "0" when its first option is checked
                ' and "1" otherwise.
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
            Else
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
            End If
        End With

        'ご依頼主
        With m_form.Ucl420107H02P01V01_Value_051
            ' Unlike the recipient block, the requester block is always filled, with the same
            ' postcode cleanup.
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked, "1", "0"))
            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = .txtGoirai_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = GetString(.cmbGoirai_keisho_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text
            If .rdoGoirai_todokemail_kbn0.Checked Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
            ' The requester postcard flag is fixed at "0" on every call.
            T070DpcPlnTrxData.Head.goirai_todokehagaki_kbn = "0"
        End With

        '記事
        With m_form.Ucl420107H02P01V01_Value_061
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text
        End With

        'セット品コード・セット品区分
        With m_form.Ucl420107H02P01V01_Value_151
            T070DpcPlnTrxData.Head.setshohin_cd = .txtSetshohin_cd.Text
            T070DpcPlnTrxData.Head.setshohin_kbn = GetString(.cmbSetshohin_kbn.SelectedValue)
        End With

        '荷物
        With m_form.Ucl420107H02P01V01_Value_07_021
            ' Each package-handling checkbox gives "1" when checked and "0" when cleared.
            If Not .chkWaremono_kbn.Checked Then
                T070DpcPlnTrxData.Head.waremono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.waremono_kbn = "1"
            End If
            If Not .chkBinrui_kbn.Checked Then
                T070DpcPlnTrxData.Head.binrui_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.binrui_kbn = "1"
            End If
            If Not .chkShitadumi_ng_kbn.Checked Then
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "1"
            End If
            If Not .chkNamamono_kbn.Checked Then
                T070DpcPlnTrxData.Head.namamono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.namamono_kbn = "1"
            End If
            If Not .chkSakasama_ng_kbn.Checked Then
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "1"
            End If
            T070DpcPlnTrxData.Head.size_kbn = GetString(.cmbSize_kbn.SelectedValue)
            ' The over-25kg flag is always "0" here, whatever the size selection.
            T070DpcPlnTrxData.Head.over_25kg_kbn = "0"
            ' These are separate Ifs with no Else, so if no insurance radio is checked, horei_sbt
            ' keeps its previous value.
            If .rdoHorei_sbt0.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "0"
            End If
            If .rdoHorei_sbt1.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "1"
            End If
            If .rdoHorei_sbt2.Checked Then
                T070DpcPlnTrxData.Head.horei_sbt = "2"
            End If
            ' The record's yuso_kosu is set here from the text box. This is separate from the
            ' class member yuso_kosu read in the recipient condition.
            T070DpcPlnTrxData.Head.yuso_kosu = .txtYuso_kosu.Text.Replace(",", "")
            If .chkHikikaekin_syuyaku_kbn.Checked Then
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "1"
            Else
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "0"
            End If
            ' field_yobi07 holds the order date, with slashes removed.
            T070DpcPlnTrxData.Head.field_yobi07 = GetString(.txtOrder_ymd.Text).Replace("/", "")
        End With

        '商品明細
        With m_form.Ucl420107H02P01V01_Value_171
            ' The quantity total and the detail number restart on every call. Details are numbered
            ' 1, 2, 3 in grid order.
            totalKosu = 0
            rowNo = 1
            ' With no DataSource, no details are added and sou_kosu becomes "0". A DataSource that
            ' is not a DataTable makes the CType throw.
            If .frgGrid.DataSource IsNot Nothing Then
                For Each row In CType(.frgGrid.DataSource, DataTable).Rows
                    detail = New T070DpcPlnTrxBDw
                    detail.m_Detail.meisai_no = GetString(rowNo)
                    detail.m_Detail.shohin_cd = GetString(row("shohin_cd"))
                    detail.m_Detail.shohin_nm = GetString(row("shohin_nm"))
                    ' Quantity, weight, unit price and amount lose their commas. The tax-rate code
                    ' is trimmed instead.
                    detail.m_Detail.shohin_suryo = GetString(row("shohin_suryo")).Replace(",", "")
                    detail.m_Detail.shohin_jyuryo = GetString(row("shohin_jyuryo")).Replace(",", "")
                    detail.m_Detail.shohin_tanka = GetString(row("shohin_tanka")).Replace(",", "")
                    detail.m_Detail.tax_rate_kbn = GetString(row("tax_rate_kbn")).Trim()
                    detail.m_Detail.shohin_kingaku = GetString(row("shohin_kingaku")).Replace(",", "")
                    ' When the product master has the code, all ten remarks come from the master
                    ' row. Otherwise they are copied from the grid row.
                    pdtRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(detail.m_Detail.shohin_cd, Nothing)
                    If pdtRow IsNot Nothing Then
                        detail.m_Detail.shohin_biko01 = pdtRow("shohin_biko01").ToString()
                        detail.m_Detail.shohin_biko02 = pdtRow("shohin_biko02").ToString()
                        detail.m_Detail.shohin_biko03 = pdtRow("shohin_biko03").ToString()
                        detail.m_Detail.shohin_biko04 = pdtRow("shohin_biko04").ToString()
                        detail.m_Detail.shohin_biko05 = pdtRow("shohin_biko05").ToString()
                        detail.m_Detail.shohin_biko06 = pdtRow("shohin_biko06").ToString()
                        detail.m_Detail.shohin_biko07 = pdtRow("shohin_biko07").ToString()
                        detail.m_Detail.shohin_biko08 = pdtRow("shohin_biko08").ToString()
                        detail.m_Detail.shohin_biko09 = pdtRow("shohin_biko09").ToString()
                        detail.m_Detail.shohin_biko10 = pdtRow("shohin_biko10").ToString()
                    Else
                        detail.m_Detail.shohin_biko01 = GetString(row("shohin_biko01"))
                        detail.m_Detail.shohin_biko02 = GetString(row("shohin_biko02"))
                        detail.m_Detail.shohin_biko03 = GetString(row("shohin_biko03"))
                        detail.m_Detail.shohin_biko04 = GetString(row("shohin_biko04"))
                        detail.m_Detail.shohin_biko05 = GetString(row("shohin_biko05"))
                        detail.m_Detail.shohin_biko06 = GetString(row("shohin_biko06"))
                        detail.m_Detail.shohin_biko07 = GetString(row("shohin_biko07"))
                        detail.m_Detail.shohin_biko08 = GetString(row("shohin_biko08"))
                        detail.m_Detail.shohin_biko09 = GetString(row("shohin_biko09"))
                        detail.m_Detail.shohin_biko10 = GetString(row("shohin_biko10"))
                    End If
                    ' The detail is added before rowNo is incremented, so each detail keeps the
                    ' number it was created with.
                    T070DpcPlnTrxData.Detail.Add(detail)
                    rowNo += 1
                    ' Quantities are summed after commas are removed. Rows with "1,200" and "3"
                    ' give 1203, stored as sou_kosu "1203".
                    totalKosu += GetInt(GetString(row("shohin_suryo")).Replace(",", ""))
                Next
            End If
            T070DpcPlnTrxData.Head.sou_kosu = GetString(totalKosu)
        End With

        '配達指定
        With m_form.Ucl420107H02P01V01_Value_081
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.tomeoki_kikan = GetString(.cmbTomeoki_kikan.SelectedValue)
            ' There are three cases. The checkbox gives hanbetsu "6" plus the three combo codes.
            ' Otherwise, the m_cvs_* fields are used when their hanbetsu code is not empty.
            ' Failing both, the result is "0" with three empty codes.
            If .chkShiteibasyo_Flg.Checked Then
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = GetString(.cmbShiteibasyo_kibou1.SelectedValue)
                T070DpcPlnTrxData.Head.cvs_cvs_cd = GetString(.cmbShiteibasyo_kibou2.SelectedValue)
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = GetString(.cmbShiteibasyo_chime.SelectedValue)
            ElseIf m_cvs_hanbetsu_cd <> String.Empty Then
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = m_cvs_hanbetsu_cd
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = m_cvs_gyosya_cd
                T070DpcPlnTrxData.Head.cvs_cvs_cd = m_cvs_cvs_cd
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = m_cvs_tenpo_cd
            Else
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = ""
                T070DpcPlnTrxData.Head.cvs_cvs_cd = ""
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = ""
            End If
        End With

        '割引
        With m_form.Ucl420107H02P01V01_Value_091
            ' These are three independent Ifs. If rdoWari_kbn0 is checked, it is applied last and
            ' sets both flags to "0". If none is checked, both flags keep their previous values.
            If .rdoYupack_doitsuwari_kbn.Checked Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "1"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If
            If .rdoYupack_fukusuwari_kbn.Checked Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "1"
            End If
            If .rdoWari_kbn0.Checked Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If
        End With

        'フリー備考
        With m_form.Ucl420107H02P01V01_Value_161
            ' The ten free remarks are copied as typed.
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

        '料金
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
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
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = compareRow.Head.todoke_kokyaku_jis
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = compareRow.Head.goirai_kokyaku_jis
        ' This runs after every other header field and the detail list have been set, and it
        ' receives the filled record.
        T070DpcPlnTrxData.Head.daibiki_matome_kbn = getDaibikiMatomeKbn(T070DpcPlnTrxData)

    End Sub
#End Region

End Class
