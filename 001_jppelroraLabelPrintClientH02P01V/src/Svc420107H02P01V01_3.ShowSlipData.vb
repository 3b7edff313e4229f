' Copies one delivery-plan record (header plus detail lines) into the user controls on m_form, one
' With block per control group. Header values are turned into strings or numbers with DBHelper and
' placed in text boxes, combo selections, radio buttons and check boxes. Code and postal lookups
' fill names, sort numbers, the office code and a JIS code. Detail lines are copied into a
' template DataTable that becomes the grid's data source. The fee totals are computed from header
' amounts, and the print-number combo and the date label from ServiceBase.calculateSoutatsuDate
' are set last.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Text
Imports Byd.Connection

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    ''' <summary>
    ''' 項目へのデータ設定。
    ''' </summary>
    ''' <param name="argData">配達予定伝送データ</param>
    ''' <remarks></remarks>
    Public Sub SetFormData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)

        'UC01
        With m_form.Ucl420107H02P01V01_Value_01_011
            '受付年月日
            If DBHelper.GetString(argData.Head.uketsuke_ymd) = String.Empty Then
                ' An empty reception date is replaced by the current date, so the field is never
                ' blank after loading.
                .txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")
            Else
                ' The stored value is read as an integer and laid out digit by digit. For example,
                ' 12345678 becomes "1234/56/78". The format does not check that the digits form a
                ' real date.
                .txtUketsuke_ymd.Text = DBHelper.GetInt(argData.Head.uketsuke_ymd).ToString("####/##/##")
            End If
            '配達予定日
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(argData.Head.haisoyoteidd_ymd)
            '配達予定時間区分
            If DBHelper.GetString(argData.Head.haisoyoteitime_kbn) = YUPACK_KANYI Then
                ' Only an exact match with YUPACK_KANYI selects the first option. Empty, null or
                ' any other value falls to the second option.
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
            .txtSyukka_kigen_ymd.Text = DBHelper.GetString(argData.Head.syukka_kigen_ymd) '出荷期限日
            .txtTochaku_kigen_ymd.Text = DBHelper.GetString(argData.Head.tochaku_kigen_ymd) '到着期限日
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(argData.Head.okyakusama_kanri_no).Trim() 'お客様管理番号
            .txtJyuchu_no.Text = DBHelper.GetString(argData.Head.jyuchu_no) '受注番号
            .txtTsuiseki_no.Text = DBHelper.GetString(argData.Head.tsuiseki_no) '追跡番号
            .txtDaihyo_tsuiseki_no.Text = DBHelper.GetString(argData.Head.daihyo_tsuiseki_no) '代表追跡番号
        End With

        'UC02
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The two codes are tested together across three separate Ifs, and each matched pair
            ' checks one radio button. A pair such as "1"/"1", or any value other than "0" or "1",
            ' matches none of them, so this group's radio buttons keep whatever state they had
            ' before the call.
            If DBHelper.GetString(argData.Head.motochaku_sbt) = "0" And DBHelper.GetString(argData.Head.daibiki_sbt) = "0" Then
                .rdoMoto_sbt.Checked = True
            End If
            If DBHelper.GetString(argData.Head.motochaku_sbt) = "1" And DBHelper.GetString(argData.Head.daibiki_sbt) = "0" Then
                .rdoChaku_sbt.Checked = True
            End If
            If DBHelper.GetString(argData.Head.motochaku_sbt) = "0" And DBHelper.GetString(argData.Head.daibiki_sbt) = "1" Then
                .rdoDaibiki_sbt.Checked = True
            End If
            '書留・セキュリティー
            If DBHelper.GetString(argData.Head.kakitome_security_sbt) = "0" OrElse argData.Head.kakitome_security_sbt Is Nothing Then
                .rdoKakitome_security_sbt0.Checked = True
            Else
                .rdoKakitome_security_sbt2.Checked = True
            End If

            .txtSongaiyosyo_amn.Text = DBHelper.GetString(argData.Head.songaiyosyo_amn) '損害要償額
        End With

        'UC03
        With m_form.Ucl420107H02P01V01_Value_031
            ' Text boxes receive the raw string form of the amounts. The control's decimal members
            ' receive numeric copies, and labels receive formatted text, so each amount is held
            ' twice.
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinadai_kingaku) '代引品代金
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinashohizei_kingaku) '代引品消費税額
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinadai_kingaku)
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinakazei_kingaku)
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku)
            ' The "#,##0" format adds thousands separators and drops the fraction with rounding.
            ' For example, 12345.6 shows as "12,346", and 0 shows as "0".
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku).ToString("#,##0") '代引品印紙税金額
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku)
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn)
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn).ToString("#,##0")
        End With

        'UC13
        With m_form.Ucl420107H02P01V01_Value_131
            ' Only "1" checks the first option. Empty or any other value checks rdoKukoriyo_kbn0.
            If DBHelper.GetString(argData.Head.kukoriyo_kbn) = "1" Then
                .rdoKukoriyo_kbn1.Checked = True
            Else
                .rdoKukoriyo_kbn0.Checked = True
            End If
            ' The combo's value is a composite key of three header fields joined by commas, with
            ' each null replaced by an empty string. For example, fields "A", null and "C" give
            ' "A,,C". The combo must hold items keyed in this same three-part form for the
            ' selection to take.
            .cmbKuko_delvrydaynumutlmapIds.SelectedValue = Core.ReplaceNullValueAsString(argData.Head.kuko_delvrydaynumutlmapIds, "") _
                                    & "," & Core.ReplaceNullValueAsString(argData.Head.kuko_delvrydaynumpslnum, "") _
                                    & "," & Core.ReplaceNullValueAsString(argData.Head.kuko_delvrydaynumobscod, "")
            .txtRiyobin_nm.Text = DBHelper.GetString(argData.Head.riyobin_nm)
            .cmbLeisure_kbn.SelectedValue = DBHelper.GetString(argData.Head.leisure_kbn)
            .txtPlay_ymd.Text = DBHelper.GetString(argData.Head.play_ymd)
            .cmbPlay_hh.SelectedValue = DBHelper.GetString(argData.Head.play_hh)
            .txtClub_honsu.Text = DBHelper.GetString(argData.Head.club_honsu)
            .txtFukurosyuka_ymd.Text = DBHelper.GetString(argData.Head.fukurosyuka_ymd)
        End With

        'UC14
        With m_form.Ucl420107H02P01V01_Value_141
            .txtTodoke_group_cd.Text = DBHelper.GetString(argData.Head.todoke_group_cd)
            ' The group name is looked up from the code text that was just assigned, so this line
            ' must stay after the assignment to the text box.
            .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)

        End With

        'UC04
        With m_form.Ucl420107H02P01V01_Value_041

            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_zip)
            ' The sort-number table is searched with the control's Value for the postal code, and
            ' only the first returned row is used.
            Dim dt As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            If dt.Rows.Count > 0 Then
                ' The same three sort-number parts feed two outputs: joined with "-" for the
                ' barcode label, and joined with nothing for shiwake_no. For example, parts
                ' "1","2","3" give "1-2-3" and "123".
                .lblShiwake_no_barcode.Text = dt.Rows(0)("SrtNumTmnNum").ToString() + "-" + dt.Rows(0)("SrtNumDlvStoNum").ToString() + "-" + dt.Rows(0)("SrtNumDlvStoSrt").ToString()
                .lblHaitatsuten_nm.Text = dt.Rows(0)("OfficeName").ToString()
                .shiwake_no = dt.Rows(0)("SrtNumTmnNum").ToString() + dt.Rows(0)("SrtNumDlvStoNum").ToString() + dt.Rows(0)("SrtNumDlvStoSrt").ToString()
                .haiten_cd = dt.Rows(0)("DlvOBsCod").ToString()
            Else
                ' When no row matches, all four derived fields are cleared, so values from a
                ' previously shown record do not linger.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr1)
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr2)
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr3)
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku1_nm)
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku2_nm)
            .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.todoke_keisho_kbn)
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_key_cd)
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_tel)
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(argData.Head.todoke_mail1_adr)


            ' Check boxes here are ticked only for "1". Any other value, including empty, clears
            ' them.
            If DBHelper.GetString(argData.Head.todoke_kyokudome_kbn) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If

            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(argData.Head.todoke_kyokudome_shiten_nm)
            ' The address and postal code are kept in control members as well as shown, so they
            ' stay available to code that reads the control later.
            .todoke_kyokudome_adr = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            .todoke_kyokudome_zip = DBHelper.GetString(argData.Head.todoke_kyokudome_zip)

            Dim todokeKyokudomeAdr As String = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            '届け先郵便局名を括弧で閉じる形に修正し、画面に表示している.
            If Not String.IsNullOrEmpty(todokeKyokudomeAdr) Then
                ' The address is shown wrapped in parentheses. For example, "X" is displayed as
                ' "(X)", and an empty or null address clears the label.
                .lblTodoke_kyokudome.Text = String.Format("({0})", todokeKyokudomeAdr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If


            ' For each of the three mail flags, "1" selects option 1 and anything else selects
            ' option 0.
            If DBHelper.GetString(argData.Head.todoke_kyokudomemail_kbn) = "1" Then
                .rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If

            If DBHelper.GetString(argData.Head.todoke_haitatsumail_kbn) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True
            End If

            If DBHelper.GetString(argData.Head.todoke_saihaitatsumail_kbn) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If

        End With

        'UC05
        With m_form.Ucl420107H02P01V01_Value_051

            If DBHelper.GetString(argData.Head.goirai_riyo_doitsu_kbn) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If

            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_zip)
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr1)
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr2)
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr3)
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku1_nm)
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku2_nm)
            .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.goirai_keisho_kbn)
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_key_cd)
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_tel)
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(argData.Head.goirai_mail1_adr)

            ' This flag is the reverse of the others: only "0" selects option 0. Empty, null and
            ' any other value select option 1.
            If DBHelper.GetString(argData.Head.goirai_todokemail_kbn) = "0" Then
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If

            '集配局JISコードを取得する
            Dim postalcd As String
            ' Hyphens and underscores are removed from the postal code before the lookup. For
            ' example, "123-45_" becomes "12345".
            postalcd = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            Dim tbl As DataTable = T021SortNo.FindByPrimaryKey(postalcd)
            If tbl.Rows.Count > 0 Then
                ' The JISCD of the first matching row is passed to setGoiraiJisCd. When no row
                ' matches, an empty string is passed instead, which replaces any earlier value.
                setGoiraiJisCd(tbl.Rows(0).Item("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If


        End With

        'UC06
        With m_form.Ucl420107H02P01V01_Value_061

            .txtKiji1_nm.Text = DBHelper.GetString(argData.Head.kiji1_nm)
            .txtKiji2_nm.Text = DBHelper.GetString(argData.Head.kiji2_nm)

        End With


        'UC15
        With m_form.Ucl420107H02P01V01_Value_151

            .txtSetshohin_cd.Text = DBHelper.GetString(argData.Head.setshohin_cd)
            ' The set product name is looked up from the code text that was just assigned, in the
            ' same way as the group name above.
            .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(argData.Head.setshohin_kbn)

        End With

        'UC07
        With m_form.Ucl420107H02P01V01_Value_07_021

            If DBHelper.GetString(argData.Head.waremono_kbn) = "1" Then
                .chkWaremono_kbn.Checked = True
            Else
                .chkWaremono_kbn.Checked = False
            End If
            If DBHelper.GetString(argData.Head.binrui_kbn) = "1" Then
                .chkBinrui_kbn.Checked = True
            Else
                .chkBinrui_kbn.Checked = False
            End If
            If DBHelper.GetString(argData.Head.shitadumi_ng_kbn) = "1" Then
                .chkShitadumi_ng_kbn.Checked = True
            Else
                .chkShitadumi_ng_kbn.Checked = False
            End If
            If DBHelper.GetString(argData.Head.namamono_kbn) = "1" Then
                .chkNamamono_kbn.Checked = True
            Else
                .chkNamamono_kbn.Checked = False
            End If
            If DBHelper.GetString(argData.Head.sakasama_ng_kbn) = "1" Then
                .chkSakasama_ng_kbn.Checked = True
            Else
                .chkSakasama_ng_kbn.Checked = False
            End If

            .cmbSize_kbn.SelectedValue = DBHelper.GetString(argData.Head.size_kbn)
            ' This check box is always cleared, whatever the record holds.
            .chkOver_25kg_kbn.Checked = False

            ' Only the values "0", "1" and "2" select a radio button. Any other value leaves this
            ' group as it was.
            If DBHelper.GetString(argData.Head.horei_sbt) = "0" Then
                .rdoHorei_sbt0.Checked = True
            End If

            If DBHelper.GetString(argData.Head.horei_sbt) = "1" Then
                .rdoHorei_sbt1.Checked = True
            End If

            If DBHelper.GetString(argData.Head.horei_sbt) = "2" Then
                .rdoHorei_sbt2.Checked = True
            End If

            .txtYuso_kosu.Text = DBHelper.GetString(argData.Head.yuso_kosu)

            If DBHelper.GetString(argData.Head.hikikaekin_syuyaku_kbn) = "1" Then
                .chkHikikaekin_syuyaku_kbn.Checked = True
            Else
                .chkHikikaekin_syuyaku_kbn.Checked = False
            End If

            ' The order date is taken from field_yobi07.
            .txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07)
        End With

        'UC17
        With m_form.Ucl420107H02P01V01_Value_171

            ' The template table supplies the grid's column layout. Each row is built against it
            ' by column name, so a column missing from the template would fail at assignment.
            Dim dtDetail As DataTable = EntTemplate.SelectDetailDataTable()

            ' With no detail list, or an empty one, the grid is still rebound, but to the empty
            ' template table.
            If Not argData.Detail Is Nothing AndAlso argData.Detail.Count > 0 Then
                For Each valueList As T070DpcPlnTrxBDw In argData.Detail
                    ' Each new row starts with its "Sel" column set to "0". Numeric columns go
                    ' through GetDecimal, while text and remark columns are copied as they are.
                    Dim row As DataRow = dtDetail.NewRow()

                    '任意の行に整形し直す
                    row("Sel") = "0"
                    row("syuyaku_kanri_no") = valueList.m_Detail.syuyaku_kanri_no
                    row("shohin_cd") = valueList.m_Detail.shohin_cd
                    row("shohin_nm") = valueList.m_Detail.shohin_nm
                    row("shohin_suryo") = DBHelper.GetDecimal(valueList.m_Detail.shohin_suryo)
                    row("shohin_jyuryo") = DBHelper.GetDecimal(valueList.m_Detail.shohin_jyuryo)
                    row("shohin_tanka") = DBHelper.GetDecimal(valueList.m_Detail.shohin_tanka)
                    row("shohin_kingaku") = DBHelper.GetDecimal(valueList.m_Detail.shohin_kingaku)
                    '----------------------------------------------------------------------
                    '消費税率区分：未設定の場合はコードマスタの先頭値
                    '----------------------------------------------------------------------
                    If DBHelper.GetString(valueList.m_Detail.tax_rate_kbn).Trim() = "" Then
                        ' A blank tax-rate code, or one of spaces only, is replaced by the code_no
                        ' of the first row in the sorted code list "消費税率区分". This requires that
                        ' list to have at least one row, because Rows(0) throws on an empty table.
                        row("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim()
                    Else
                        row("tax_rate_kbn") = DBHelper.GetString(valueList.m_Detail.tax_rate_kbn).Trim()
                    End If
                    row("shohin_biko01") = valueList.m_Detail.shohin_biko01
                    row("shohin_biko02") = valueList.m_Detail.shohin_biko02
                    row("shohin_biko03") = valueList.m_Detail.shohin_biko03
                    row("shohin_biko04") = valueList.m_Detail.shohin_biko04
                    row("shohin_biko05") = valueList.m_Detail.shohin_biko05
                    row("shohin_biko06") = valueList.m_Detail.shohin_biko06
                    row("shohin_biko07") = valueList.m_Detail.shohin_biko07
                    row("shohin_biko08") = valueList.m_Detail.shohin_biko08
                    row("shohin_biko09") = valueList.m_Detail.shohin_biko09
                    row("shohin_biko10") = valueList.m_Detail.shohin_biko10
                    row("torikomi_syori_kbn") = valueList.m_Detail.torikomi_syori_kbn

                    dtDetail.Rows.Add(row)
                Next
            End If

            ' Assigning DataSource replaces the grid's previous contents with the rows built
            ' above.
            .frgGrid.DataSource = dtDetail

        End With

        'UC08
        With m_form.Ucl420107H02P01V01_Value_081

            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(argData.Head.haitatsushitei_ymd)
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_zon_kbn)
            .cmbTomeoki_kikan.SelectedValue = DBHelper.GetString(argData.Head.tomeoki_kikan)

        End With

        'UC09
        With m_form.Ucl420107H02P01V01_Value_091

            ' This group works like the earlier paired flags: "1"/"0", "0"/"1" and "0"/"0" each
            ' select one option. Any other pair leaves the group unchanged.
            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "1" And DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "0" Then
                .rdoYupack_doitsuwari_kbn.Checked = True
            End If

            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "0" And DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "1" Then
                .rdoYupack_fukusuwari_kbn.Checked = True
            End If

            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "0" And DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "0" Then
                .rdoWari_kbn0.Checked = True
            End If

            Dim unchin_amn As Long
            Dim fukurounchin_amn As Long
            Dim kihonryokin_amn As Long
            Dim warimashi_amn As Long
            Dim horei_amn As Long
            Dim waribiki_amn As Long
            Dim yuubinsyokei_amn As Long
            Dim daibiki_hikikae_amn As Long
            Dim chosei_amn As Long
            Dim sonota_amn As Long
            Dim unchinshohizei_amn As Long
            Dim ryosyu_amn As Long


            ' Every amount is read as a Long through DBHelper.GetLong before the totals are
            ' computed.
            unchin_amn = DBHelper.GetLong(argData.Head.unchin_amn)
            fukurounchin_amn = DBHelper.GetLong(argData.Head.fukurounchin_amn)
            kihonryokin_amn = DBHelper.GetLong(argData.Head.kihonryokin_amn)
            warimashi_amn = DBHelper.GetLong(argData.Head.warimashi_amn)
            horei_amn = DBHelper.GetLong(argData.Head.horei_amn)
            waribiki_amn = DBHelper.GetLong(argData.Head.waribiki_amn)
            yuubinsyokei_amn = DBHelper.GetLong(argData.Head.yuubinsyokei_amn)
            daibiki_hikikae_amn = DBHelper.GetLong(argData.Head.daibiki_hikikae_amn)
            chosei_amn = DBHelper.GetLong(argData.Head.chosei_amn)
            sonota_amn = DBHelper.GetLong(argData.Head.sonota_amn)
            unchinshohizei_amn = DBHelper.GetLong(argData.Head.unchinshohizei_amn)
            ryosyu_amn = DBHelper.GetLong(argData.Head.ryosyu_amn)

            '運賃 クラス項目：料金合計(運賃)計算
            Dim ryokin_unchin_amt As Long
            ' The fare total is the fare plus fukurounchin_amn minus the discount, with tax not
            ' added. For example, 1000 + 200 - 100 gives 1100.
            ryokin_unchin_amt = unchin_amn + fukurounchin_amn - waribiki_amn '割引金額を引く（消費税は加算しない）

            '運賃 デフォルトテキスト項目：料金合計(特殊料金)計算
            Dim tokushu_ryokin_amt As Long
            ' The special-fee total adds only warimashi_amn and daibiki_hikikae_amn. For example,
            ' 300 + 260 gives 560.
            tokushu_ryokin_amt = warimashi_amn + daibiki_hikikae_amn

            '運賃 デフォルトテキスト項目：料金総合計計算
            Dim unchin_total_amt As Long
            ' The grand total is not computed here. It is taken directly from ryosyu_amn.
            unchin_total_amt = ryosyu_amn

            '計算結果を表示
            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            ' All three totals are shown with thousands separators, so 1100 is displayed as
            ' "1,100".
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")
        End With

        'UC16
        With m_form.Ucl420107H02P01V01_Value_161

            .txtFree_biko01.Text = DBHelper.GetString(argData.Head.free_biko01)
            .txtFree_biko02.Text = DBHelper.GetString(argData.Head.free_biko02)
            .txtFree_biko03.Text = DBHelper.GetString(argData.Head.free_biko03)
            .txtFree_biko04.Text = DBHelper.GetString(argData.Head.free_biko04)
            .txtFree_biko05.Text = DBHelper.GetString(argData.Head.free_biko05)
            .txtFree_biko06.Text = DBHelper.GetString(argData.Head.free_biko06)
            .txtFree_biko07.Text = DBHelper.GetString(argData.Head.free_biko07)
            .txtFree_biko08.Text = DBHelper.GetString(argData.Head.free_biko08)
            .txtFree_biko09.Text = DBHelper.GetString(argData.Head.free_biko09)
            .txtFree_biko10.Text = DBHelper.GetString(argData.Head.free_biko10)

        End With

        'UC02
        With m_form.Ucl420107H02P01V01_Value_02_021

            ' The stored print number takes priority when it is non-blank after trimming. When it
            ' is blank, index 1 is chosen only if the combo is enabled, has exactly two items, and
            ' currently has nothing or the first item selected. In every other blank case the
            ' selection is left alone.
            If DBHelper.GetString(argData.Head.print_no).Trim().Equals(String.Empty) Then
                If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled Then
                    .cmbPrint_no.SelectedIndex = 1
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(argData.Head.print_no).Trim()
            End If

        End With

        Dim kanryouTime As DateTime = DateTime.Now
        Dim kanryouTimeLine As String = String.Empty
        ' The date and time-line values are set to the current time and an empty string before the
        ' call. If the call returns False, the label keeps its previous text. If it returns True,
        ' the label shows the date as yyyy/MM/dd followed by the time-line text.
        If ServiceBase.calculateSoutatsuDate(argData, kanryouTime, kanryouTimeLine) = True Then
            m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", kanryouTime, kanryouTimeLine)

        End If

    End Sub



End Class
