' Fills the shipment entry form's section controls from the first row of a header table and the
' first row of a detail table, for use in the label print client. When ProcessMode is "2", the
' routine first copies the row's key columns into stKeys and sets m_Conveni from a lookup on the
' print number. When ProcessMode is "1", empty honorific columns get a default value. It then
' walks the sections in order: delivery date, payment kinds, cash-on-delivery amounts, recipient,
' requester, article names, goods, delivery options and fees. Postal codes are looked up in
' T021SortNo to fill sort-number and office fields, and three fee totals are derived from the
' stored amounts. It ends by filling and selecting the print-number combo and writing a date label
' from calculateSoutatsuDate, which reads a radio button set earlier in the same routine.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports Byd.Connection

Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

    ''' <summary>
    ''' Display form
    ''' </summary>
    ''' <param name="dtHead">T070_荷物ヘッダテーブル</param>
    ''' <param name="dtDetail">T071_商品明細テーブル</param>
    ''' <remarks>画面表示データ設定</remarks>
    Private Sub SetFormData(ByVal dtHead As DataTable, _
                            ByVal dtDetail As DataTable, ByVal ProcessMode As String)
        ' Only the first header row is read. An empty dtHead makes this indexing throw before any
        ' control is touched.
        Dim dataR As DataRow = dtHead.Rows(0)
        Dim dtT021_Sort_No As DataTable
        Dim txtZip As String
        Dim txtPrintNo As String
        Dim dtRsvReaKeiYHR As DataTable
        Dim strTodoke_kyokudome_adr As String
        ' All amounts are read as Long. Only the three derived totals at the end of the fee
        ' section reach the screen.
        Dim UnchinAmn, Furikaeunchin, KihonRyokinAmn, WarimashiAmn, Horeiryo, WaribikiAmn, SyokeiAmn, _
            DaibikiWaribiki, TyouseiAmn, SonotaAmn, Shouhizei, Ryousyu, _
            WayryokinUnchin, TokusyuryokinUnchin, UnchinTotal As Long
        ' m_Conveni is cleared on every call, so a value from an earlier record does not carry
        ' over. It becomes True only in mode "2", when the print-number lookup returns a row whose
        ' convenience_uketori_kbn is "1".
        m_Conveni = False

        ' Only mode "2" overwrites stKeys with this row's kanri_no, meisai_no and meisai_eda_no.
        ' Other modes leave stKeys as it was.
        If ProcessMode = "2" Then

            stKeys.kanri_no = DBHelper.GetString(dataR("kanri_no"))
            stKeys.meisai_no = DBHelper.GetString(dataR("meisai_no"))
            stKeys.meisai_eda_no = DBHelper.GetString(dataR("meisai_eda_no"))

            ' The print number is trimmed before it is tested, so a value made only of spaces
            ' skips the lookup the same way an empty one does.
            txtPrintNo = CStr(DBHelper.GetString(dataR("print_no"))).Trim

            If Not String.IsNullOrEmpty(txtPrintNo) Then

                ' Only the first returned row is checked. When no rows come back, m_Conveni stays
                ' False.
                dtRsvReaKeiYHR = T070PrtLblCnfMst.GetPrintNoData(Nothing, txtPrintNo)
                'コンビニ受取区分の判定
                If dtRsvReaKeiYHR.Rows.Count > 0 Then
                    If DBHelper.GetString(dtRsvReaKeiYHR.Rows(0)("convenience_uketori_kbn")).Equals("1") Then
                        m_Conveni = True
                    End If
                End If
            End If

        End If

        '①引受日、配送予定日付、配送予定時間区分
        With m_form.Ucl420107H02P01V01_Value_011

            .UketsukeDate = DBHelper.GetString(dataR("uketsuke_ymd"))
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(dataR("haisoyoteidd_ymd"))
            ' Only a value equal to YUPACK_KANYI selects the first time radio. Any other value,
            ' empty included, selects the second.
            If DBHelper.GetString(dataR("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
        End With


        '②元着・代引種別、書留セキュリティ種別、荷物重量種別、損害要償額
        With m_form.Ucl420107H02P01V01_Value_021


            ' The three checks are independent. A row with both kinds "1", or with any other
            ' value, checks none of the radios and leaves them as they were before this call.
            If DBHelper.GetString(dataR("motochaku_sbt")) = "0" And DBHelper.GetString(dataR("daibiki_sbt")) = "0" Then
                .rdoMoto_sbt.Checked = True
            End If
            If DBHelper.GetString(dataR("motochaku_sbt")) = "1" And DBHelper.GetString(dataR("daibiki_sbt")) = "0" Then
                .rdoChaku_sbt.Checked = True
            End If
            If DBHelper.GetString(dataR("motochaku_sbt")) = "0" And DBHelper.GetString(dataR("daibiki_sbt")) = "1" Then
                .rdoDaibiki_sbt.Checked = True
            End If
            '宛先書留セキュリティ種別
            If DBHelper.GetString(dataR("kakitome_security_sbt")) = "0" Then
                .rdoKakitome_security_sbt0.Checked = True
            Else
                .rdoKakitome_security_sbt2.Checked = True
            End If

            '荷物重量種別
            If DBHelper.GetString(dataR("field_yobi05")) = "1" Then
                .rdo_Jyuryo_sbt1.Checked = True
            Else
                .rdo_Jyuryo_sbt0.Checked = True
            End If

            ' The amount is copied as raw text, with no numeric conversion.
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(dataR("songaiyosyo_amn"))

        End With

        '代引き品代金、代引き消費税額
        With m_form.Ucl420107H02P01V01_Value_031
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(dataR("daibiki_shinadai_kingaku"))
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(dataR("daibiki_shinashohizei_kingaku"))
            ' Each cash-on-delivery amount is kept twice: as text in a text box or label, and as a
            ' Decimal property on the control. The labels use "#,##0", which groups thousands and
            ' rounds away the fraction, so 12345.6 shows as "12,346".
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(dataR("daibiki_shinadai_kingaku"))
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(dataR("daibiki_shinakazei_kingaku"))

            '代引き品内消費税額
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(dataR("daibiki_shinainshizei_kingaku"))
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(dataR("daibiki_shinainshizei_kingaku")).ToString("#,##0")

            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(dataR("daibiki_shinasokin_kingaku"))
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(dataR("daibiki_shinasokin_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(dataR("daibiki_shinasokin_amn"))
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(dataR("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        '届け部分
        With m_form.Ucl420107H02P01V01_Value_041

            '郵便番号
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(dataR("todoke_kokyaku_zip"))
            ' The lookup uses the control's Value just after its Text was set, with no stripping
            ' of separators, unlike the requester lookup further down. With sort columns "123",
            ' "45" and "67", the barcode label shows "123-45-67" and shiwake_no becomes "1234567".
            dtT021_Sort_No = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            If dtT021_Sort_No.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = dtT021_Sort_No.Rows(0)("SrtNumTmnNum").ToString() & _
                    "-" & dtT021_Sort_No.Rows(0)("SrtNumDlvStoNum").ToString() & _
                    "-" & dtT021_Sort_No.Rows(0)("SrtNumDlvStoSrt").ToString()
                .lblHaitatsuten_nm.Text = dtT021_Sort_No.Rows(0)("OfficeName").ToString()
                .shiwake_no = dtT021_Sort_No.Rows(0)("SrtNumTmnNum").ToString() & dtT021_Sort_No.Rows(0)("SrtNumDlvStoNum").ToString() & dtT021_Sort_No.Rows(0)("SrtNumDlvStoSrt").ToString()
                .haiten_cd = dtT021_Sort_No.Rows(0)("DlvOBsCod").ToString()
            Else
                ' When no row matches, all four outputs are cleared so that values from a
                ' previously shown record do not remain.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(dataR("todoke_kokyaku_adr1"))

            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(dataR("todoke_kokyaku_adr2"))

            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(dataR("todoke_kokyaku_adr3"))

            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(dataR("todoke_kokyaku1_nm"))

            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(dataR("todoke_kokyaku2_nm"))

            ' In mode "1", an empty honorific becomes "0" when input_kbn is "B", and "" otherwise.
            ' In every other mode the column is copied as it is, even when it is empty.
            If ProcessMode = "1" Then

                If DBHelper.GetString(dataR("todoke_keisho_kbn")).Trim = "" Then

                    If DBHelper.GetString(dataR("input_kbn")).Trim = "B" Then

                        .cmbTodoke_keisho_kbn.SelectedValue = "0"

                    Else

                        .cmbTodoke_keisho_kbn.SelectedValue = ""

                    End If

                Else

                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dataR("todoke_keisho_kbn"))

                End If

            Else

                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dataR("todoke_keisho_kbn"))

            End If

            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dataR("todoke_kokyaku_key_cd"))

            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(dataR("todoke_kokyaku_tel"))

            .txtTodoke_mail1_adr.Text = DBHelper.GetString(dataR("todoke_mail1_adr"))

            '局留め
            If DBHelper.GetString(dataR("todoke_kyokudome_kbn")) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If

            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(dataR("todoke_kyokudome_shiten_nm"))
            .todoke_kyokudome_adr = DBHelper.GetString(dataR("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(dataR("todoke_kyokudome_zip"))
            strTodoke_kyokudome_adr = DBHelper.GetString(dataR("todoke_kyokudome_adr"))
            ' The address label wraps the value in parentheses: an address "A" shows as "(A)". An
            ' empty address clears the label.
            If Not String.IsNullOrEmpty(strTodoke_kyokudome_adr) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", strTodoke_kyokudome_adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            ' Each of the three mail flags uses the same rule: "1" selects its kbn1 radio, and any
            ' other value selects kbn0.
            If DBHelper.GetString(dataR("todoke_kyokudomemail_kbn")) = "1" Then
                .rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If

            If DBHelper.GetString(dataR("todoke_haitatsumail_kbn")) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True
            End If

            If DBHelper.GetString(dataR("todoke_saihaitatsumail_kbn")) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If


        End With

        'ご依頼部分
        With m_form.Ucl420107H02P01V01_Value_051
            ' The same-as-user checkbox is checked only for "1". Everything else clears it.
            If DBHelper.GetString(dataR("goirai_riyo_doitsu_kbn")) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(dataR("goirai_kokyaku_zip"))
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(dataR("goirai_kokyaku_adr1"))
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(dataR("goirai_kokyaku_adr2"))
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(dataR("goirai_kokyaku_adr3"))

            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(dataR("goirai_kokyaku1_nm"))
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(dataR("goirai_kokyaku2_nm"))


            '依頼主郵便番号
            txtZip = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")

            ' The requester postal code has hyphens and underscores removed before the lookup, so
            ' "123-4567" is searched as "1234567". setGoiraiJisCd receives the first matching
            ' row's JISCD, or an empty string when nothing matches.
            dtT021_Sort_No = T021SortNo.FindByPrimaryKey(CType(txtZip, String))

            If dtT021_Sort_No.Rows.Count > 0 Then
                setGoiraiJisCd(dtT021_Sort_No.Rows(0)("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If

            ' The requester honorific follows the same mode "1" default rule as the recipient: an
            ' empty value becomes "0" for input_kbn "B" and "" otherwise.
            If ProcessMode = "1" Then

                If DBHelper.GetString(dataR("goirai_keisho_kbn")).Trim = "" Then

                    If DBHelper.GetString(dataR("input_kbn")).Trim = "B" Then

                        .cmbGoirai_keisho_kbn.SelectedValue = "0"

                    Else

                        .cmbGoirai_keisho_kbn.SelectedValue = ""

                    End If

                Else

                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dataR("goirai_keisho_kbn"))

                End If

            Else

                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dataR("goirai_keisho_kbn"))

            End If

            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dataR("goirai_kokyaku_key_cd"))

            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(dataR("goirai_kokyaku_tel"))

            .txtGoirai_mail1_adr.Text = DBHelper.GetString(dataR("goirai_mail1_adr"))
            ' The polarity here is the reverse of the recipient mail flags: only "0" selects kbn0,
            ' and any other value, empty included, selects kbn1.
            If DBHelper.GetString(dataR("goirai_todokemail_kbn")) = "0" Then
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End With

        '記事名部分
        With m_form.Ucl420107H02P01V01_Value_061
            .txtKiji1_nm.Text = DBHelper.GetString(dataR("kiji1_nm"))
            .txtKiji2_nm.Text = DBHelper.GetString(dataR("kiji2_nm"))
        End With

        '商品明細部分
        With m_form.Ucl420107H02P01V01_Value_071
            ' Only the first detail row is used. With no detail rows, the goods properties and
            ' txtShohin_nm keep whatever values they held before this call.
            If dtDetail.Rows.Count > 0 Then

                .shohin_cd = DBHelper.GetString(dtDetail.Rows(0)("shohin_cd"))
                .shohin_nm = DBHelper.GetString(dtDetail.Rows(0)("shohin_nm"))
                .shohin_suryo = DBHelper.GetString(dtDetail.Rows(0)("shohin_suryo"))
                .shohin_jyuryo = DBHelper.GetString(dtDetail.Rows(0)("shohin_jyuryo"))
                .shohin_tanka = DBHelper.GetString(dtDetail.Rows(0)("shohin_tanka"))
                .shohin_kingaku = DBHelper.GetString(dtDetail.Rows(0)("shohin_kingaku"))
                .txtShohin_nm.Text = DBHelper.GetString(dtDetail.Rows(0)("shohin_nm"))
                ' tax_rate_kbn is trimmed; the other goods fields are copied untrimmed.
                .tax_rate_kbn = DBHelper.GetString(dtDetail.Rows(0)("tax_rate_kbn")).Trim
                .shohin_biko01 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko01"))
                .shohin_biko02 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko02"))
                .shohin_biko03 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko03"))
                .shohin_biko04 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko04"))
                .shohin_biko05 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko05"))
                .shohin_biko06 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko06"))
                .shohin_biko07 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko07"))
                .shohin_biko08 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko08"))
                .shohin_biko09 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko09"))
                .shohin_biko10 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko10"))

            End If
            ' The order number and the handling flags below come from the header row, not the
            ' detail row, so they are filled even when dtDetail is empty.
            .txtJyuchu_no.Text = DBHelper.GetString(dataR("jyuchu_no"))
            'ワレモノ区分
            If DBHelper.GetString(dataR("waremono_kbn")) = "1" Then
                .chkWaremono_Kbn.Checked = True
            Else
                .chkWaremono_Kbn.Checked = False
            End If
            'ナマモノ区分
            If DBHelper.GetString(dataR("namamono_kbn")) = "1" Then
                .chkNamamono_Kbn.Checked = True
            Else
                .chkNamamono_Kbn.Checked = False
            End If
            '便類区分
            If DBHelper.GetString(dataR("binrui_kbn")) = "1" Then
                .chkBinrui_Kbn.Checked = True
            Else
                .chkBinrui_Kbn.Checked = False
            End If

            '逆さま厳禁区分
            If DBHelper.GetString(dataR("sakasama_ng_kbn")) = "1" Then
                .chkSakasama_Ng_Kbn.Checked = True
            Else
                .chkSakasama_Ng_Kbn.Checked = False
            End If

            '下積み厳禁区分
            If DBHelper.GetString(dataR("shitadumi_ng_kbn")) = "1" Then
                .chkShitadumi_Ng_Kbn.Checked = True
            Else
                .chkShitadumi_Ng_Kbn.Checked = False
            End If

            'サイズ区分
            .cmbSize_kbn.SelectedValue = DBHelper.GetString(dataR("size_kbn"))

            ' These three checks are separate, so a horei_sbt value other than "0", "1" or "2"
            ' checks none of the radios and leaves them as before.
            If DBHelper.GetString(dataR("horei_sbt")) = "0" Then
                .rdoHorei_sbt0.Checked = True
            End If

            If DBHelper.GetString(dataR("horei_sbt")) = "1" Then
                .rdoHorei_sbt1.Checked = True
            End If

            If DBHelper.GetString(dataR("horei_sbt")) = "2" Then
                .rdoHorei_sbt2.Checked = True

            End If

            ' The over-25kg checkbox is always cleared, whatever the row holds.
            .chkOver_25kg_kbn.Checked = False

            ' The order date is taken from the spare column field_yobi07.
            .txtOrder_ymd.Text = DBHelper.GetString(dataR("field_yobi07"))

        End With

        With m_form.Ucl420107H02P01V01_Value_081
            '配達指定日付
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(dataR("haitatsushitei_ymd"))
            '配達指定帯
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(dataR("haitatsushitei_zon_kbn"))
            '止置期間
            .cmbTomeoki_kikan.SelectedValue = DBHelper.GetString(dataR("tomeoki_kikan"))

            ' The m_cvs_* fields are reset to "0" and empty strings on each call. They are filled
            ' from the row only when cvs_hanbetsu_cd is neither "6" nor "0".
            m_cvs_hanbetsu_cd = "0"
            m_cvs_gyosya_cd = ""
            m_cvs_cvs_cd = ""
            m_cvs_tenpo_cd = ""

            ' A value of "6" shows the designated-place choice: the checkbox is checked and the
            ' three combos take the row's codes. The m_cvs_* fields keep their reset values in
            ' this case.
            If DBHelper.GetString(dataR("cvs_hanbetsu_cd")) = "6" Then
                .chkShiteibasyo_Flg.Checked = True
                .cmbShiteibasyo_kibou1.SelectedValue = DBHelper.GetString(dataR("cvs_gyosya_cd"))
                .cmbShiteibasyo_kibou2.SelectedValue = DBHelper.GetString(dataR("cvs_cvs_cd"))
                .cmbShiteibasyo_chime.SelectedValue = DBHelper.GetString(dataR("cvs_tenpo_cd"))
            ElseIf DBHelper.GetString(dataR("cvs_hanbetsu_cd")) = "0" Then
                .chkShiteibasyo_Flg.Checked = False
                .cmbShiteibasyo_kibou1.SelectedValue = ""
                .cmbShiteibasyo_kibou2.SelectedValue = ""
                .cmbShiteibasyo_chime.SelectedValue = ""
            Else
                .chkShiteibasyo_Flg.Checked = False
                m_cvs_hanbetsu_cd = DBHelper.GetString(dataR("cvs_hanbetsu_cd"))
                m_cvs_gyosya_cd = DBHelper.GetString(dataR("cvs_gyosya_cd"))
                m_cvs_cvs_cd = DBHelper.GetString(dataR("cvs_cvs_cd"))
                m_cvs_tenpo_cd = DBHelper.GetString(dataR("cvs_tenpo_cd"))
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_091
            '料金情報部分
            '同一割引
            If DBHelper.GetString(dataR("yupack_doitsuwari_kbn")) = "1" And DBHelper.GetString(dataR("yupack_fukusuwari_kbn")) = "0" Then
                .rdoYupack_doitsuwari_kbn.Checked = True
            End If
            '複数割引
            If DBHelper.GetString(dataR("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(dataR("yupack_fukusuwari_kbn")) = "1" Then
                .rdoYupack_fukusuwari_kbn.Checked = True
            End If
            If DBHelper.GetString(dataR("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(dataR("yupack_fukusuwari_kbn")) = "0" Then
                .rdoWari_kbn0.Checked = True
            End If

            '運賃（７）
            UnchinAmn = DBHelper.GetLong(dataR("unchin_amn"))
            '付加運賃（10）
            Furikaeunchin = DBHelper.GetLong(dataR("fukurounchin_amn"))
            '基本料金（11）
            KihonRyokinAmn = DBHelper.GetLong(dataR("kihonryokin_amn"))
            '割増し（29）
            WarimashiAmn = DBHelper.GetLong(dataR("warimashi_amn"))
            '保冷料（33）
            Horeiryo = DBHelper.GetLong(dataR("horei_amn"))
            '割引額（32）
            WaribikiAmn = DBHelper.GetLong(dataR("waribiki_amn"))
            '郵便料金小計（30）
            SyokeiAmn = DBHelper.GetLong(dataR("yuubinsyokei_amn"))
            '代引引換額（12）
            DaibikiWaribiki = DBHelper.GetLong(dataR("daibiki_hikikae_amn"))
            '調整額（26）
            TyouseiAmn = DBHelper.GetLong(dataR("chosei_amn"))
            'その他金額（18）
            SonotaAmn = DBHelper.GetLong(dataR("sonota_amn"))
            '消費税額（17）
            Shouhizei = DBHelper.GetLong(dataR("unchinshohizei_amn"))

            '領収額（19）
            Ryousyu = DBHelper.GetLong(dataR("ryosyu_amn"))

            '（７）+（10）-（32）
            WayryokinUnchin = UnchinAmn + Furikaeunchin - WaribikiAmn

            '（29）+（12）
            TokusyuryokinUnchin = WarimashiAmn + DaibikiWaribiki

            '領収額
            UnchinTotal = Ryousyu

            ' The first total is unchin + fukurounchin - waribiki, so 1000 + 200 - 100 shows
            ' "1,100". The second is warimashi + daibiki_hikikae. The grand total shows ryosyu_amn
            ' directly, not a sum of the other two.
            .ryokin_unchin_amt.Text = WayryokinUnchin.ToString("#,##0")
            .tokushu_ryokin_amt.Text = TokusyuryokinUnchin.ToString("#,##0")
            .unchin_total_amt.Text = UnchinTotal.ToString("#,##0")
        End With

        With m_form.Ucl420107H02P01V01_Value_021
            Dim dataRPrin As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

            ' The combo is filled through SetPrintNoControl before any selection is made, because
            ' both the SelectedValue and the SelectedIndex choices below depend on the items it
            ' adds.
            dataRPrin = GetDataForPrintNo()

            SetPrintNoControl(dataRPrin, .cmbPrint_no)

            ' An empty print_no in mode "2" selects the empty value, meaning "do not print". In
            ' other modes, one choice is picked automatically when the combo is enabled, holds
            ' exactly two items and has nothing past index 0 selected. VB's And evaluates all
            ' three conditions.
            If DBHelper.GetString(dataR("print_no")).Trim.Equals(String.Empty) Then

                If ProcessMode = "2" Then
                    '料金印字部分の印字しないを選択する
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(dataR("print_no")).Trim

                Else
                    '選択肢が１件のみの場合はその値を選択する
                    If .cmbPrint_no.SelectedIndex <= 0 _
                        And .cmbPrint_no.Items.Count = 2 _
                        And .cmbPrint_no.Enabled Then
                        ' Index 1 is the only entry besides the one at index 0, so this selects
                        ' the single real choice.
                        .cmbPrint_no.SelectedIndex = 1
                    End If

                End If
            Else
                '荷物テーブル．PRINT_NO　＝　値
                Dim sPrintNo As String = DBHelper.GetString(dataR("print_no")).Trim()
                '印字希望NOを設定する
                .cmbPrint_no.SelectedValue = sPrintNo
            End If

        End With

        ' sHikiuBi starts at the current time. The label is written only when
        ' calculateSoutatsuDate returns True, using the date and time string as they stand after
        ' that call.
        Dim sHikiuBi As DateTime = DateTime.Now
        Dim strTime As String = String.Empty
        If calculateSoutatsuDate(dtHead, sHikiuBi, strTime) Then
            ' This reads the weight radio set from field_yobi05 earlier in this routine, so this
            ' step must stay after the payment-kind section. A checked rdo_Jyuryo_sbt1 moves the
            ' displayed date one day later.
            If m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.Checked Then
                sHikiuBi = sHikiuBi.AddDays(1)
            End If
            ' The label shows the date as yyyy/MM/dd, followed by a space and strTime.
            m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", sHikiuBi, strTime)
        End If

    End Sub

End Class
