' Fills the slip-entry form's panels from one T070DpcPlnTrxData record, mostly from its Head
' fields. Coded values such as "0" and "1" become radio buttons and check boxes, and amounts
' become numeric fields and formatted labels. The destination and requester postal codes are
' looked up in T021SortNo. The lookups supply the sort-number barcode, the delivery office and the
' value passed to setGoiraiJisCd. After the panels are filled, calculateSoutatsuDate supplies the
' delivery-estimate label, which depends on the weight-check option set earlier in the same
' method. The file also applies a template's enable settings to the controls and has a clear
' routine that resets the form and the fields the generic clear does not reach.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

#Region "現在表示している伝票の情報を画面にセット"
    ''' <summary>
    ''' 画面にデータを表示する
    ''' </summary>
    ''' <param name="argData">画面表示データ</param>
    ''' <remarks></remarks>
    Public Sub SetFormData(ByVal argData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' Panel for the reception date and delivery time. A missing reception date falls back to
        ' today's date from SqlHelper.GetNowDate, formatted as an eight-digit yyyyMMdd string.
        With m_form.Ucl420107H02P01V01_Value_011

            '受付日[SP-1－1]
            If argData.Head.uketsuke_ymd Is Nothing Then
                .UketsukeDate = SqlHelper.GetNowDate().ToString("yyyyMMdd")
            Else
                .UketsukeDate = argData.Head.uketsuke_ymd
            End If

            '配達希望日
            .txtHaisoyoteidd_ymd.Text = argData.Head.haisoyoteidd_ymd

            '時指定
            If DBHelper.GetString(argData.Head.haisoyoteitime_kbn) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If

        End With

        ' The three payment buttons are set by separate tests on the motochaku_sbt and daibiki_sbt
        ' pair: "0"/"0" selects prepaid, "1"/"0" selects collect and "0"/"1" selects cash on
        ' delivery. Any other pair, such as "1"/"1" or blanks, checks none of them and leaves the
        ' buttons as they already were.
        With m_form.Ucl420107H02P01V01_Value_021

            '元払い・着払い・代引き
            If DBHelper.GetString(argData.Head.motochaku_sbt) = "0" And DBHelper.GetString(argData.Head.daibiki_sbt) = "0" Then
                .rdoMoto_sbt.Checked = True
            End If


            If DBHelper.GetString(argData.Head.motochaku_sbt) = "1" And DBHelper.GetString(argData.Head.daibiki_sbt) = "0" Then
                .rdoChaku_sbt.Checked = True
            End If

            If DBHelper.GetString(argData.Head.motochaku_sbt) = "0" And DBHelper.GetString(argData.Head.daibiki_sbt) = "1" Then
                .rdoDaibiki_sbt.Checked = True
            End If

            '書留セキュリティ
            If DBHelper.GetString(argData.Head.kakitome_security_sbt) = "0" OrElse argData.Head.kakitome_security_sbt Is Nothing Then
                ' Reached when the value is "0" or the field is Nothing. Every other value falls
                ' to the Else and checks the second security button.
                .rdoKakitome_security_sbt0.Checked = True

            Else
                .rdoKakitome_security_sbt2.Checked = True
            End If

            '重量確認区分
            If DBHelper.GetString(argData.Head.field_yobi05) = "0" Then
                ' The weight-check option sbt1 is selected only for an exact "1". Both "0" and any
                ' other value select sbt0. This choice is read again at the end of the method to
                ' add a day to the delivery estimate.
                .rdo_Jyuryo_sbt0.Checked = True
            ElseIf DBHelper.GetString(argData.Head.field_yobi05) = "1" Then
                .rdo_Jyuryo_sbt1.Checked = True
            Else
                .rdo_Jyuryo_sbt0.Checked = True
            End If

            '損害要償額
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(argData.Head.songaiyosyo_amn)

        End With

        ' Cash-on-delivery amounts are kept twice: once as Decimal fields on the panel and once as
        ' labels formatted with "#,##0". For example, 12345 displays as "12,345".
        With m_form.Ucl420107H02P01V01_Value_031

            '代引き品代
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinadai_kingaku)

            '代引き品消費税
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinashohizei_kingaku)

            '代引き品代数値
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinadai_kingaku)
            ' 消費税・手数料も、すべてここに設定する。
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinakazei_kingaku)
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku)
            ' The stamp-tax, remittance-charge and remittance amounts each go to both a numeric
            ' field and a formatted label. Both must be updated together, or the label and the
            ' stored value will disagree.
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku)
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn)
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn).ToString("#,##0")

        End With

        With m_form.Ucl420107H02P01V01_Value_041

            'お届け先_郵便番号
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_zip)

            ' Uses the destination postal code as just placed in the text box. The key goes to
            ' FindByPrimaryKey exactly as Value returns it, without the hyphen and underscore
            ' stripping done for the requester. Only the first returned row is used.
            Dim dt As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            If dt.Rows.Count > 0 Then
                ' The three sort-number parts are joined with hyphens for the label but with no
                ' separator for shiwake_no. For example, parts "12", "345" and "67" give the label
                ' "12-345-67" and shiwake_no "1234567".
                .lblShiwake_no_barcode.Text = dt.Rows(0)("SrtNumTmnNum").ToString() & "-" & _
                                              dt.Rows(0)("SrtNumDlvStoNum").ToString() & "-" & _
                                              dt.Rows(0)("SrtNumDlvStoSrt").ToString()

                .lblHaitatsuten_nm.Text = dt.Rows(0)("OfficeName").ToString()
                .shiwake_no = dt.Rows(0)("SrtNumTmnNum").ToString() & dt.Rows(0)("SrtNumDlvStoNum").ToString() & dt.Rows(0)("SrtNumDlvStoSrt").ToString()
                .haiten_cd = dt.Rows(0)("DlvOBsCod").ToString()
            Else
                ' When no row is found, all four derived values are cleared, so nothing carried
                ' over from a previous slip remains.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If
            'お届け先_住所1
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr1)
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr2)
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr3)

            'お届け先_名称1
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku1_nm)

            'お届け先_名称2
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku2_nm)

            '敬称区分
            .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.todoke_keisho_kbn)

            'お届け先_個人顧客キーコード
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_key_cd)

            'お届け先_電話
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_tel)

            'お届け先_e-mail
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(argData.Head.todoke_mail1_adr)

            'お届け先_局留区分
            If DBHelper.GetString(argData.Head.todoke_kyokudome_kbn) = "1" Then
                ' The post-office hold check box is ticked only for "1". Blank or any other value
                ' unticks it.
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If

            'お届け先_局留支店名
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(argData.Head.todoke_kyokudome_shiten_nm)

            'お届け先_局留名称
            .todoke_kyokudome_adr = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)

            'お届け先_局留郵便番号
            .todoke_kyokudome_zip = DBHelper.GetString(argData.Head.todoke_kyokudome_zip)

            'お届け先_局留
            Dim todoke_kyokudome_shiten_nm As String = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            If Not String.IsNullOrEmpty(todoke_kyokudome_shiten_nm) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", todoke_kyokudome_shiten_nm)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            'お届け先_局留メール通知区分
            If DBHelper.GetString(argData.Head.todoke_kyokudomemail_kbn) = "1" Then
                ' Each destination notice option below follows the same rule: "1" selects the kbn1
                ' button and anything else, blank included, selects kbn0.
                .rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If

            'お届け先_配達済み通知
            If DBHelper.GetString(argData.Head.todoke_haitatsumail_kbn) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True
            End If

            'お届け先_再配達連絡通知
            If DBHelper.GetString(argData.Head.todoke_saihaitatsumail_kbn) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_051

            'ご依頼人_利用者同一区分
            If DBHelper.GetString(argData.Head.goirai_riyo_doitsu_kbn) = "1" Then
                ' The same-as-user check box is ticked only for the value "1".
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If

            'ご依頼人_郵便番号
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_zip)

            'ご依頼人_住所1
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr1)
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr2)
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr3)

            'ご依頼人_名称1
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku1_nm)

            'ご依頼人_名称2
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku2_nm)

            '敬称区分
            .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.goirai_keisho_kbn)

            'ご依頼人_個人顧客キーコード
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_key_cd)

            'ご依頼人_電話
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_tel)

            'ご依頼人_Eメール
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(argData.Head.goirai_mail1_adr)

            'ご依頼人_お届け通知区分
            If DBHelper.GetString(argData.Head.goirai_todokemail_kbn) = "0" Then
                ' The default here is the opposite of the destination notices: only "0" selects
                ' kbn0, and every other value, including blank, selects kbn1.
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If

            '住所録情報セット
            Dim zipCD As String = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            ' The key is the requester postal code with mask hyphens and underscores removed. For
            ' example, "123-4567" becomes "1234567", and an unfilled mask becomes an empty string.
            ' The first row's JISCD goes to setGoiraiJisCd, or an empty string when no row
            ' matches.
            Dim dt As DataTable = T021SortNo.FindByPrimaryKey(zipCD)
            If dt.Rows.Count > 0 Then
                setGoiraiJisCd(dt.Rows(0)("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If
        End With

        ' Free-text notes panel.
        With m_form.Ucl420107H02P01V01_Value_061

            '記事1
            .txtKiji1_nm.Text = DBHelper.GetString(argData.Head.kiji1_nm)

            '記事2
            .txtKiji2_nm.Text = DBHelper.GetString(argData.Head.kiji2_nm)

        End With

        With m_form.Ucl420107H02P01V01_Value_071

            ' When Detail is Nothing or empty, the item fields keep their current values.
            If Not argData.Detail Is Nothing AndAlso argData.Detail.Count > 0 Then

                ' Each pass writes to the same single set of panel properties, so after the loop
                ' the panel holds the last detail row only. For example, with three rows, the
                ' third row's values remain.
                For Each entDPC As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxBDw In argData.Detail
                    'エンティティからコントロール設定
                    .shohin_cd = DBHelper.GetString(entDPC.m_Detail.shohin_cd)
                    .shohin_nm = DBHelper.GetString(entDPC.m_Detail.shohin_nm)
                    .shohin_suryo = DBHelper.GetString(entDPC.m_Detail.shohin_suryo)
                    .shohin_jyuryo = DBHelper.GetString(entDPC.m_Detail.shohin_jyuryo)
                    .shohin_tanka = DBHelper.GetString(entDPC.m_Detail.shohin_tanka)
                    .shohin_kingaku = DBHelper.GetString(entDPC.m_Detail.shohin_kingaku)

                    .txtShohin_nm.Text = DBHelper.GetString(entDPC.m_Detail.shohin_nm)
                    ' Only the tax-rate code is trimmed. The other item values are copied as
                    ' GetString returns them.
                    .tax_rate_kbn = DBHelper.GetString(entDPC.m_Detail.tax_rate_kbn).Trim
                    .shohin_biko01 = DBHelper.GetString(entDPC.m_Detail.shohin_biko01)
                    .shohin_biko02 = DBHelper.GetString(entDPC.m_Detail.shohin_biko02)
                    .shohin_biko03 = DBHelper.GetString(entDPC.m_Detail.shohin_biko03)
                    .shohin_biko04 = DBHelper.GetString(entDPC.m_Detail.shohin_biko04)
                    .shohin_biko05 = DBHelper.GetString(entDPC.m_Detail.shohin_biko05)
                    .shohin_biko06 = DBHelper.GetString(entDPC.m_Detail.shohin_biko06)
                    .shohin_biko07 = DBHelper.GetString(entDPC.m_Detail.shohin_biko07)
                    .shohin_biko08 = DBHelper.GetString(entDPC.m_Detail.shohin_biko08)
                    .shohin_biko09 = DBHelper.GetString(entDPC.m_Detail.shohin_biko09)
                    .shohin_biko10 = DBHelper.GetString(entDPC.m_Detail.shohin_biko10)
                Next

            End If

            'ご注文書番号
            .txtJyuchu_no.Text = DBHelper.GetString(argData.Head.jyuchu_no)

            'ワレモノ区分
            If DBHelper.GetString(argData.Head.waremono_kbn) = "1" Then
                ' Each handling check box below is ticked only for "1", and any other value
                ' unticks it.
                .chkWaremono_Kbn.Checked = True
            Else
                .chkWaremono_Kbn.Checked = False
            End If

            'ナマモノ区分
            If DBHelper.GetString(argData.Head.namamono_kbn) = "1" Then
                .chkNamamono_Kbn.Checked = True
            Else
                .chkNamamono_Kbn.Checked = False
            End If

            'ビン類区分
            If DBHelper.GetString(argData.Head.binrui_kbn) = "1" Then
                .chkBinrui_Kbn.Checked = True
            Else
                .chkBinrui_Kbn.Checked = False
            End If

            '逆さま厳禁区分
            If DBHelper.GetString(argData.Head.sakasama_ng_kbn) = "1" Then
                .chkSakasama_Ng_Kbn.Checked = True
            Else
                .chkSakasama_Ng_Kbn.Checked = False
            End If

            '下積み厳禁区分
            If DBHelper.GetString(argData.Head.shitadumi_ng_kbn) = "1" Then
                .chkShitadumi_Ng_Kbn.Checked = True
            Else
                .chkShitadumi_Ng_Kbn.Checked = False
            End If

            'サイズ区分
            .cmbSize_kbn.SelectedValue = DBHelper.GetString(argData.Head.size_kbn)

            '補償
            If DBHelper.GetString(argData.Head.horei_sbt) = "0" Then
                ' The three compensation buttons are tested independently for "0", "1" and "2". A
                ' value outside these checks none of them.
                .rdoHorei_sbt0.Checked = True
            End If

            If DBHelper.GetString(argData.Head.horei_sbt) = "1" Then
                .rdoHorei_sbt1.Checked = True
            End If

            If DBHelper.GetString(argData.Head.horei_sbt) = "2" Then
                .rdoHorei_sbt2.Checked = True
            End If

            '２５キロ以上取扱区分
            .chkOver_25kg_kbn.Checked = False

            'ご注文日
            .txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07)

        End With

        ' The delivery date, time zone and hold period come straight from the head record. The
        ' combo boxes are matched by SelectedValue.
        With m_form.Ucl420107H02P01V01_Value_081

            'コントロール設定

            '配達指定年月日
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(argData.Head.haitatsushitei_ymd)

            '配達指定時間帯
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_zon_kbn)

            '留め置き期間
            .cmbTomeoki_kikan.SelectedValue = DBHelper.GetString(argData.Head.tomeoki_kikan)

        End With

        With m_form.Ucl420107H02P01V01_Value_091

            'ゆうパック　同一割区分
            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "1" And _
               DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "0" Then
                ' The discount buttons follow the same pair rule as payment: "1"/"0" selects
                ' same-destination, "0"/"1" selects multiple, and "0"/"0" selects none. The pair
                ' "1"/"1" or blanks checks no button.
                .rdoYupack_doitsuwari_kbn.Checked = True
            End If

            'ゆうパック　複数割区分
            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "0" And _
               DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "1" Then
                .rdoYupack_fukusuwari_kbn.Checked = True
            End If

            '割引なし
            If DBHelper.GetString(argData.Head.yupack_doitsuwari_kbn) = "0" And _
               DBHelper.GetString(argData.Head.yupack_fukusuwari_kbn) = "0" Then
                .rdoWari_kbn0.Checked = True
            End If

            '運賃
            Dim Unchin_amn As Long
            ' All fee amounts are read through DBHelper.GetLong, so the arithmetic below is done
            ' in Long.
            Dim Fukurounchin_amn As Long
            Dim Kihonryokin_amn As Long
            Dim Warimashi_amn As Long
            Dim Horei_amn As Long
            Dim Waribiki_amn As Long
            Dim Yuubinsyokei_amn As Long
            Dim Daibiki_hikikae_amn As Long
            Dim Chosei_amn As Long
            Dim Sonota_amn As Long
            Dim Unchinshohizei_amn As Long
            Dim Ryosyu_amn As Long


            '運賃
            Unchin_amn = DBHelper.GetLong(argData.Head.unchin_amn)

            '附路運賃
            Fukurounchin_amn = DBHelper.GetLong(argData.Head.fukurounchin_amn)

            '基本料金 サイズ(区分)による
            Kihonryokin_amn = DBHelper.GetLong(argData.Head.kihonryokin_amn)


            '各種割増し料金
            Warimashi_amn = DBHelper.GetLong(argData.Head.warimashi_amn)

            '補償料金
            Horei_amn = DBHelper.GetLong(argData.Head.horei_amn)

            'ワリビキ料金
            Waribiki_amn = DBHelper.GetLong(argData.Head.waribiki_amn)

            '郵便小計
            Yuubinsyokei_amn = DBHelper.GetLong(argData.Head.yuubinsyokei_amn)

            '代引き引換料金
            Daibiki_hikikae_amn = DBHelper.GetLong(argData.Head.daibiki_hikikae_amn)

            '調整額
            Chosei_amn = DBHelper.GetLong(argData.Head.chosei_amn)

            'その他金額
            Sonota_amn = DBHelper.GetLong(argData.Head.sonota_amn)

            '運賃消費税
            Unchinshohizei_amn = DBHelper.GetLong(argData.Head.unchinshohizei_amn)

            '領収額
            Ryosyu_amn = DBHelper.GetLong(argData.Head.ryosyu_amn)

            '料金計算

            '運賃の料金計算値
            '運賃（郵便）計算値	=	運賃 ＋ 附路運賃 ‐ ワリビキ
            Dim Ryokin_Unchin_amt As Long
            ' For example, a fare of 1000 plus a route fare of 200 minus a discount of 100 gives
            ' 1100, shown as "1,100". A discount larger than the sum gives a negative value, which
            ' shows with a minus sign.
            Ryokin_Unchin_amt = Unchin_amn + Fukurounchin_amn - Waribiki_amn

            '特殊料金の計算値
            '特殊料金	=	各種割増し料金 ＋ 代引き引換料金
            Dim Tokushu_Ryokin_amt As Long
            ' For example, a surcharge of 300 plus a cash-on-delivery fee of 260 gives 560.
            Tokushu_Ryokin_amt = Warimashi_amn + Daibiki_hikikae_amn

            '合計は領収額
            Dim unchin_total_amt_Ryokin As Long
            ' The displayed total is the stored receipt amount as it is. It is not recomputed from
            ' the two values above.
            unchin_total_amt_Ryokin = Ryosyu_amn

            .ryokin_unchin_amt.Text = Ryokin_Unchin_amt.ToString("#,##0")
            .tokushu_ryokin_amt.Text = Tokushu_Ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt_Ryokin.ToString("#,##0")

        End With

        ' Print classification. The print combo on panel 021 is handled here, after all other
        ' panels are filled.
        With m_form.Ucl420107H02P01V01_Value_021

            '印刷区分
            If DBHelper.GetString(argData.Head.print_no).Trim.Equals(String.Empty) Then
                ' A blank print_no auto-selects the second entry only when all three conditions
                ' hold: the combo has exactly two items, nothing or the first item is selected,
                ' and the combo is enabled. Because And does not short-circuit, every condition is
                ' evaluated. Otherwise the combo is left unchanged.
                If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled = True Then
                    .cmbPrint_no.SelectedIndex = 1
                End If
            Else
                ' A non-blank print_no is trimmed before being matched against the combo's values.
                .cmbPrint_no.SelectedValue = DBHelper.GetString(argData.Head.print_no).Trim
            End If

        End With

        '********************************************************
        '*送達予定日を計算して表示する
        '********************************************************
        Dim todate As DateTime = DateTime.Now
        Dim Kekka As String = String.Empty
        ' The Boolean returned by calculateSoutatsuDate decides whether the label is updated. On
        ' False, LabelEx2 keeps its previous text.
        If calculateSoutatsuDate(argData, todate, Kekka) Then

            ' When the weight-check option sbt1 was selected above, the estimate moves one day
            ' later.
            If CType(m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1, RadioButton).Checked = True Then
                todate = todate.AddDays(1)
            End If

            ' The label shows the date as yyyy/MM/dd, followed by a space and the text returned in
            ' Kekka.
            m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", todate, Kekka)

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Applies the stored settings for tpl_id. When no setting rows exist, the controls are left as
    ''' they are.
    ''' </summary>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)
        Dim dtSetting As DataTable = EntTemplate.SelectSettingData(tpl_id)

        If dtSetting.Rows.Count > 0 Then
            ' The order matters. Grouping and enable settings are applied first, and the label
            ' states are applied after them.
            SetGroupPlus(m_form.Controls, InitGroupPlusTable(dtSetting))

            SetControlEnable(m_form.Controls, dtSetting)
            SetLabelEnabled(m_form.Controls)

            ' These fee controls are enabled after the template passes so those passes cannot
            ' leave them disabled. Moving these lines above SetControlEnable or SetLabelEnabled
            ' would let the template override them.
            With m_form.Ucl420107H02P01V01_Value_091

                '料金再計算ボタンは、常に有効化
                .btnRyokinKeisan.Enabled = True

                .Label1.Enabled = True
                .Label2.Enabled = True
                .Label3.Enabled = True
                .Label5.Enabled = True
                .Label6.Enabled = True

                .ryokin_unchin_amt.Enabled = True
                .tokushu_ryokin_amt.Enabled = True
                .unchin_total_amt.Enabled = True

            End With
        End If
    End Sub

    ''' <summary>
    ''' 受付画面１フォーム初期クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearView()
        ' The generic clear over the form's controls runs first. Panels 031 and 071 then get their
        ' own ClearView calls.
        ClearView(m_form.Controls)

        ' --コントロールのクリアを行っていないコントロール
        m_form.Ucl420107H02P01V01_Value_031.ClearView()

        ' The last destination and requester key codes and the stored cash-on-delivery goods
        ' amount are reset here in addition to the control clears.
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        m_form.LastGoirai_kokyaku_key_cd = String.Empty
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = Nothing
        m_form.Ucl420107H02P01V01_Value_071.ClearView()
    End Sub
End Class
