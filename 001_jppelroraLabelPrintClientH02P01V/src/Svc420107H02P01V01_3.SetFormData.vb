' Loads one delivery request record into the label-entry screen. The first row of the header table
' fills text boxes, radio buttons, check boxes and combos across the form's panels, and the detail
' table is normalised and bound to a grid. Some values are not shown as stored: the sort number,
' delivery office, group name, set product name and print number choices are looked up, and the
' fee subtotals and arrival date are derived. ProcessMode "2" records the registration keys and
' the convenience flag, while "1" applies default honorifics and leaves a disabled piece-count box
' alone. Class-level state written here includes stKeys, m_Conveni and the m_cvs_ fields.
Imports System.Windows.Forms

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

#Region "画面間のデータ移動用関数"
    ''' <summary>
    '''  1.1画面へのデータセットを行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)

        ' Only the first header row is read. An empty dtHead makes Rows(0) throw before any
        ' control is touched, so callers must pass at least one row.
        Dim HeadData As DataRow                     ' 親データ

        '  'データの取得
        HeadData = dtHead.Rows(0)
        ' Reset on every call so a flag from a previously loaded record cannot carry over. It
        ' becomes True only in mode "2", when the stored print number has a master row whose
        ' convenience_uketori_kbn is exactly "1".
        m_Conveni = False

        ''■プリントNo以外
        If ProcessMode = "2" Then
            ' 登録時のキー情報保持
            stKeys.kanri_no = DBHelper.GetString(HeadData("kanri_no"))                  '(m1_管理No)
            ' Only mode "2" captures the three key columns into stKeys. Any other mode leaves
            ' stKeys with its previous values.
            stKeys.meisai_no = DBHelper.GetString(HeadData("meisai_no"))                '(m2_明細No)
            stKeys.meisai_eda_no = DBHelper.GetString(HeadData("meisai_eda_no"))        '(m3_明細枝番)

            'コンビフラグの設定
            Dim apprintno As String = DBHelper.GetString(HeadData("print_no")).Trim
            ' The print number is trimmed first, so a blank or whitespace-only value skips the
            ' master lookup and m_Conveni stays False.
            If Not String.IsNullOrEmpty(apprintno) Then
                ' The lookup is given a freshly created, empty data object together with the
                ' trimmed print number.
                Dim printnoData As DataTable = Entity.T070PrtLblCnfMst.GetPrintNoData(New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, apprintno)
                ' AndAlso keeps Rows(0) from being read when the lookup returns no rows.
                If printnoData.Rows.Count > 0 AndAlso DBHelper.GetString(printnoData.Rows(0)("convenience_uketori_kbn")).Equals("1") Then
                    m_Conveni = True
                End If
            End If
        End If

        '■画面形成-1
        With m_form.Ucl420107H02P01V01_Value_01_011
            '受付日
            .txtUketsuke_ymd.Text = DBHelper.GetInt(HeadData("uketsuke_ymd")).ToString("####/##/##")   '(m6_受付日)
            'お届予定日
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(HeadData("haisoyoteidd_ymd"))                                 '(m7_お届予定日)
            'お届予定時間区分
            If DBHelper.GetString(HeadData("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                ' Just above, the receipt date integer is formatted with a digit mask, so 12345678
                ' is shown as 1234/56/78. For the time option, only a value equal to YUPACK_KANYI
                ' selects the first radio; every other value, blank included, selects the second.
                .rdoHaisoyoteitime_kbn1.Checked = True                                                                      '(m8_お届予定時間区分)
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
            '集荷希望日
            .txtSyukka_kigen_ymd.Text = DBHelper.GetString(HeadData("syukka_kigen_ymd"))                                 '(m27_集荷期限日付)
            '投函期限日付
            .txtTochaku_kigen_ymd.Text = DBHelper.GetString(HeadData("tochaku_kigen_ymd"))                               '(m28_投函期限日付)
            '管理Ｎｏ
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(HeadData("okyakusama_kanri_no")).Trim()                   '(m9_お客様管理Ｎｏ)
            '受注Ｎｏ
            .txtJyuchu_no.Text = DBHelper.GetString(HeadData("jyuchu_no"))                                               '(m10_受注Ｎｏ)
            '追跡Ｎｏ
            .txtTsuiseki_no.Text = DBHelper.GetString(HeadData("tsuiseki_no"))
            '親追跡Ｎｏ
            .txtDaihyo_tsuiseki_no.Text = DBHelper.GetString(HeadData("daihyo_tsuiseki_no"))
        End With

        '■画面形成-2

        With m_form.Ucl420107H02P01V01_Value_02_021
            '元着・代引区分
            If DBHelper.GetString(HeadData("motochaku_sbt")) = "0" And DBHelper.GetString(HeadData("daibiki_sbt")) = "0" Then
                ' The three payment radios are chosen by exact pairs of motochaku_sbt and
                ' daibiki_sbt: 0/0 picks the first, 1/0 the second and 0/1 the third. For 1/1 or
                ' any other value no branch runs, and the group keeps whatever was checked before.
                .rdoMoto_sbt.Checked = True                                                                      ' (m11_元着払区分)
            End If
            If DBHelper.GetString(HeadData("motochaku_sbt")) = "1" And DBHelper.GetString(HeadData("daibiki_sbt")) = "0" Then
                .rdoChaku_sbt.Checked = True
            End If
            If DBHelper.GetString(HeadData("motochaku_sbt")) = "0" And DBHelper.GetString(HeadData("daibiki_sbt")) = "1" Then
                .rdoDaibiki_sbt.Checked = True
            End If
            '書留・セキュリティー
            If DBHelper.GetString(HeadData("kakitome_security_sbt")) = "0" Then
                ' Only "0" selects the first option. Any other value, blank included, maps to
                ' rdoKakitome_security_sbt2.
                .rdoKakitome_security_sbt0.Checked = True                                                        ' (m11_書留・セキュリティ区分)
            Else
                .rdoKakitome_security_sbt2.Checked = True
            End If
            '重量区分
            If DBHelper.GetString(HeadData("field_yobi05")) = "1" Then
                ' The weight class comes from the spare column field_yobi05. When it is "1",
                ' rdo_Jyuryo_sbt1 is checked, and at the end of this method that check moves the
                ' displayed arrival date one day later.
                .rdo_Jyuryo_sbt1.Checked = True                                                                  ' (m155_重量区分)
            Else
                .rdo_Jyuryo_sbt0.Checked = True
            End If
            '送り状郵送希望
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(HeadData("songaiyosyo_amn"))                           ' (m231_送り状作成時用)
        End With

        '代引の内訳
        With m_form.Ucl420107H02P01V01_Value_031
            '品代金額
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(HeadData("daibiki_shinadai_kingaku"))                ' (m21_代引品代金額)
            ' The text boxes take the raw column strings. The properties below hold the same kind
            ' of amounts as decimals for arithmetic.
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(HeadData("daibiki_shinashohizei_kingaku"))      ' (m22_代引品消費税金額)
            '代引金額→品代金額＋品消費税金額
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(HeadData("daibiki_shinadai_kingaku"))                     ' (m18_代引品代金額)
            'カンマがつかないため値をセット
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(HeadData("daibiki_shinakazei_kingaku"))                   ' (m22_代引品消費税金額)
            '内訳消費税額
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(HeadData("daibiki_shinainshizei_kingaku"))             ' (m29_代引品内税消費税額)
            ' Each breakdown amount is stored twice: once as a decimal property and once as label
            ' text with thousands separators, so 1234567 is shown as "1,234,567".
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(HeadData("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            '内消費税
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(HeadData("daibiki_shinasokin_kingaku"))                   ' (m30_代引品送金額)
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(HeadData("daibiki_shinasokin_kingaku")).ToString("#,##0")
            '内訳小計
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(HeadData("daibiki_shinasokin_amn"))                           ' (m25_代引品送金額)
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(HeadData("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        '空港利用区分
        With m_form.Ucl420107H02P01V01_Value_131
            '空港利用区分
            If DBHelper.GetString(HeadData("kukoriyo_kbn")) = "1" Then
                ' "1" selects the first radio; any other value, blank included, selects the
                ' second.
                .rdoKukoriyo_kbn1.Checked = True
            Else
                .rdoKukoriyo_kbn0.Checked = True
            End If
            ' The combo's value key is the three airport columns joined by commas, with nulls
            ' replaced by empty strings. For example, a null middle column between values a and c
            ' gives "a,,c". The key must match this format in the combo's values for an item to be
            ' selected.
            .cmbKuko_delvrydaynumutlmapIds.SelectedValue = ReplaceNullValueAsString(HeadData("kuko_delvrydaynumutlmapIds"), "") & _
            "," & ReplaceNullValueAsString(HeadData("kuko_delvrydaynumpslnum"), "") & _
            "," & ReplaceNullValueAsString(HeadData("kuko_delvrydaynumobscod"), "")
            '利用便名
            .txtRiyobin_nm.Text = DBHelper.GetString(HeadData("riyobin_nm"))                                                '機能追加_2129
            'レジャー区分
            .cmbLeisure_kbn.SelectedValue = DBHelper.GetString(HeadData("leisure_kbn"))                                     ' (m39_レジャー区分)
            '値の設定
            .txtPlay_ymd.Text = DBHelper.GetString(HeadData("play_ymd"))                                         '(m81_プレー日付)
            ' The play hour is selected by value, so it must match one of the combo's stored
            ' values. The other leisure fields are copied as they stand.
            .cmbPlay_hh.SelectedValue = DBHelper.GetString(HeadData("play_hh"))                                   '(m82_プレー時)
            'クラブ本数
            .txtClub_honsu.Text = DBHelper.GetString(HeadData("club_honsu"))                                                '機能追加_2129
            '復路出荷日付
            .txtFukurosyuka_ymd.Text = DBHelper.GetString(HeadData("fukurosyuka_ymd"))                                      ' (m48_復路出荷日付)
        End With

        'グループコード
        With m_form.Ucl420107H02P01V01_Value_141
            ' The group name label is looked up from the code just written into the text box, not
            ' read from a name column in the record.
            .txtTodoke_group_cd.Text = DBHelper.GetString(HeadData("todoke_group_cd"))                   ' (m31_グループコード)
            .lblTodoke_group_nm.Text = Entity.T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
        End With
        ''■画面形成-8
        With m_form.Ucl420107H02P01V01_Value_041
            'お届け先郵便番号
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(HeadData("todoke_kokyaku_zip"))  ' (m32_お届先郵便番号)
            ' The delivery postal code is read back from the box's Value and used as the key for
            ' the sort-number lookup.
            Dim dtT021SortNo As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            ' On a match, the three sort parts are shown joined by hyphens on the barcode label,
            ' for example 12, 345 and 67 shown as "12-345-67". They are stored without separators
            ' in shiwake_no, as "1234567".
            If dtT021SortNo.Rows.Count > 0 Then
                '仕分ＮＯ+バーコード表示対応
                .lblShiwake_no_barcode.Text = dtT021SortNo.Rows(0)("SrtNumTmnNum").ToString + _
                                              "-" + dtT021SortNo.Rows(0)("SrtNumDlvStoNum").ToString + _
                                              "-" + dtT021SortNo.Rows(0)("SrtNumDlvStoSrt").ToString
                '配達店名
                .lblHaitatsuten_nm.Text = dtT021SortNo.Rows(0)("OfficeName").ToString  ' (m97_配達店名称)
                '仕分ＮＯを生成
                .shiwake_no = dtT021SortNo.Rows(0)("SrtNumTmnNum").ToString + dtT021SortNo.Rows(0)("SrtNumDlvStoNum").ToString + dtT021SortNo.Rows(0)("SrtNumDlvStoSrt").ToString
                '配達店コード
                .haiten_cd = dtT021SortNo.Rows(0)("DlvOBsCod").ToString
            Else
                ' When there is no match, all four sort and office values are cleared so that
                ' values from a previously loaded record do not remain.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If
            'お届け先住所１
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(HeadData("todoke_kokyaku_adr1"))               '(m34_お届先郵便住所１)
            'お届け先住所２
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(HeadData("todoke_kokyaku_adr2"))
            'お届け先住所３
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(HeadData("todoke_kokyaku_adr3"))
            'お届け先１名称
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(HeadData("todoke_kokyaku1_nm"))                 '(m35_お届先郵便名称１)
            'お届け先２名称
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(HeadData("todoke_kokyaku2_nm"))

            'メール敬称区分
            If ProcessMode = "1" Then
                ' In mode "1", a blank honorific defaults to "0" when input_kbn is "B" and is left
                ' unselected for other input kinds. Other modes take the stored value as it is,
                ' even when it is blank.
                If DBHelper.GetString(HeadData("todoke_keisho_kbn")).Trim = String.Empty Then
                    If DBHelper.GetString(HeadData("input_kbn")).Trim = "B" Then
                        .cmbTodoke_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbTodoke_keisho_kbn.SelectedValue = String.Empty
                    End If
                Else
                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(HeadData("todoke_keisho_kbn"))             '(m36_お届先メール敬称区分)
                End If
            Else
                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(HeadData("todoke_keisho_kbn"))             '(m36_お届先メール敬称区分)
            End If
            ' The delivery customer key code is copied without a lookup.
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(HeadData("todoke_kokyaku_key_cd"))

            '　　　お届け先 電話番号 ＝ m64_お届先電話番号
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(HeadData("todoke_kokyaku_tel"))                 '(m64_お届先電話番号)
            '     お届け先 ﾒｰﾙｱﾄﾞﾚｽ1　　  ＝ m65_お届先メールアドレス１
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(HeadData("todoke_mail1_adr"))                     '(m65_お届先メールアドレス１)
            '局留区分を取得。
            If DBHelper.GetString(HeadData("todoke_kyokudome_kbn")) = "1" Then
                ' Only "1" checks the hold-at-post-office box; every other value clears it
                ' explicitly.
                .chkTodoke_kyokudome_kbn.Checked = True                                                      '(m38_局留区分)
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If
            '局留郵便番号
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(HeadData("todoke_kyokudome_shiten_nm"))       '(m73_お届先郵便局留郵便番号)
            ' The hold address and postal code are kept in panel properties in addition to the
            ' visible text box above.
            .todoke_kyokudome_adr = DBHelper.GetString(HeadData("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(HeadData("todoke_kyokudome_zip"))

            Dim strkyokudome_shiten_adr As String = DBHelper.GetString(HeadData("todoke_kyokudome_adr"))
            ' A non-empty hold address is wrapped in parentheses, for example "(X)". A blank
            ' address clears the label, so no empty parentheses are shown.
            If (Not String.IsNullOrEmpty(strkyokudome_shiten_adr)) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", strkyokudome_shiten_adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            'お届け先 局留メール区分
            If DBHelper.GetString(HeadData("todoke_kyokudomemail_kbn")) = "1" Then
                ' "1" selects the first option. Anything else, blank included, selects option 0.
                ' The delivered-mail and redelivery-mail flags below follow the same rule.
                .rdoTodoke_kyokudomemail_kbn1.Checked = True                                                 '(m37_お届先局留メール区分)
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If
            '   「お届け先」タブ
            '   「配達済メール区分」

            If DBHelper.GetString(HeadData("todoke_haitatsumail_kbn")) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True
            End If
            '   「再配達メール区分」
            If DBHelper.GetString(HeadData("todoke_saihaitatsumail_kbn")) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If
        End With

        ''■画面形成-7
        With m_form.Ucl420107H02P01V01_Value_051
            '　　　郵便物等
            '　　　依頼人と利用者の同一

            If DBHelper.GetString(HeadData("goirai_riyo_doitsu_kbn")) = "1" Then
                ' The same-as-requester box is checked only for "1" and cleared otherwise.
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If

            '依頼人郵便番号
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(HeadData("goirai_kokyaku_zip"))   ' (m52_依頼人郵便番号)
            '依頼人住所１
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(HeadData("goirai_kokyaku_adr1"))  ' (m53_依頼人郵便住所１)
            '依頼人住所２
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(HeadData("goirai_kokyaku_adr2"))
            '依頼人住所３
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(HeadData("goirai_kokyaku_adr3"))
            '依頼人名称１
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(HeadData("goirai_kokyaku1_nm"))    ' (m54_依頼人郵便名称１)
            '依頼人名称２
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(HeadData("goirai_kokyaku2_nm"))

            ' These hold the stripped requester postal code and its lookup result. Together they
            ' set the requester JIS code.
            Dim sortNo As String
            Dim dtT021SortNoKokyaku As DataTable
            '郵便番号から次の通りJISCDを求めて設定する。
            sortNo = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")

            ' "-" and "_" were removed from the masked box value just before this, so a value such
            ' as 123-4567 is looked up as 1234567.
            dtT021SortNoKokyaku = T021SortNo.FindByPrimaryKey(sortNo)
            ' setGoiraiJisCd is always called, with the first row's JISCD on a match or an empty
            ' string otherwise, so no earlier code survives.
            If dtT021SortNoKokyaku.Rows.Count > 0 Then
                'JISCD
                Me.setGoiraiJisCd(dtT021SortNoKokyaku.Rows(0)("JISCD").ToString)
            Else
                Me.setGoiraiJisCd(String.Empty)
            End If

            'メール敬称区分
            If ProcessMode = "1" Then
                ' Same honorific defaulting as for the delivery address: in mode "1", a blank
                ' value becomes "0" when input_kbn is "B" and stays unselected otherwise.
                If DBHelper.GetString(HeadData("goirai_keisho_kbn")).Trim = String.Empty Then
                    If DBHelper.GetString(HeadData("input_kbn")).Trim = "B" Then
                        .cmbGoirai_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbGoirai_keisho_kbn.SelectedValue = String.Empty
                    End If
                Else
                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(HeadData("goirai_keisho_kbn"))                 ' (m55_依頼人メール敬称区分)
                End If
            Else
                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(HeadData("goirai_keisho_kbn"))                 ' (m55_依頼人メール敬称区分)
            End If
            ' The requester key code is copied without a lookup.
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(HeadData("goirai_kokyaku_key_cd"))         ' (m13_依頼人キー)
            '電話番号
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(HeadData("goirai_kokyaku_tel"))                    ' (m64_依頼人電話番号)

            '   依頼人 MAILアドレス１
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(HeadData("goirai_mail1_adr"))                        ' (m65_依頼人メールアドレス１)
            '   依頼人 メール区分 ＝ X行目：m86_依頼人メール区分
            If DBHelper.GetString(HeadData("goirai_todokemail_kbn")) = "0" Then
                ' This is the reverse of the other mail flags: only "0" selects option 0, and
                ' blank or any other value selects option 1.
                .rdoGoirai_todokemail_kbn0.Checked = True                                                             '(m86_依頼人メール区分)
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End With


        ''■画面形成-8
        With m_form.Ucl420107H02P01V01_Value_061
            '記事１名称
            .txtKiji1_nm.Text = DBHelper.GetString(HeadData("kiji1_nm"))                                        ' (m75_記事1名称)
            '記事２名称
            .txtKiji2_nm.Text = DBHelper.GetString(HeadData("kiji2_nm"))
        End With
        ''■画面形成-9
        With m_form.Ucl420107H02P01V01_Value_151
            'セット商品コード
            .txtSetshohin_cd.Text = DBHelper.GetString(HeadData("setshohin_cd"))                                ' (m33_セット商品コード)
            ' セット商品名称 ＝ M20_セットマスタより取得した「セット商品名称」
            .lblSetshohin_nm.Text = Entity.T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)                  ' (m33_セット商品コード)
            'セット商品区分
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(HeadData("setshohin_kbn"))                     ' (m62_セット商品区分)
        End With
        ''■画面形成-10
        With m_form.Ucl420107H02P01V01_Value_07_021
            '郵便物等
            '割れ物区分
            If DBHelper.GetString(HeadData("waremono_kbn")) = "1" Then
                ' Each handling flag checks its box only for "1" and clears it otherwise, so every
                ' box is set explicitly whatever the previous record held.
                .chkWaremono_kbn.Checked = True
            Else
                .chkWaremono_kbn.Checked = False                                                                 ' (m52_割れ物区分)
            End If
            '瓶類区分
            If DBHelper.GetString(HeadData("binrui_kbn")) = "1" Then
                .chkBinrui_kbn.Checked = True
            Else
                .chkBinrui_kbn.Checked = False                                                                  ' (m57_瓶類区分)
            End If
            '下積み区分
            If DBHelper.GetString(HeadData("shitadumi_ng_kbn")) = "1" Then
                .chkShitadumi_ng_kbn.Checked = True
            Else
                .chkShitadumi_ng_kbn.Checked = False                                                           ' (m95_下積み区分)
            End If
            '生物
            If DBHelper.GetString(HeadData("namamono_kbn")) = "1" Then
                .chkNamamono_kbn.Checked = True
            Else
                .chkNamamono_kbn.Checked = False                                                              ' (m59_生物区分)
            End If
            '逆さま厳禁
            If DBHelper.GetString(HeadData("sakasama_ng_kbn")) = "1" Then
                .chkSakasama_ng_kbn.Checked = True
            Else
                .chkSakasama_ng_kbn.Checked = False                                                              ' (m60_逆個区分)
            End If

            '大きさ区分
            .cmbSize_kbn.SelectedValue = DBHelper.GetString(HeadData("size_kbn"))                               ' (m51_大きさ区分)
            ' The over-25 kg box is cleared on every load, whatever the record contains.
            .chkOver_25kg_kbn.Checked = False                                                                  ' (m232_25kg超過)
            '保冷指定
            If DBHelper.GetString(HeadData("horei_sbt")) = "0" Then
                ' Cooling values "0", "1" and "2" each select their own radio. Any other value
                ' leaves the group's previous selection in place.
                .rdoHorei_sbt0.Checked = True                                                                   ' (m61_保冷指定区分)
            End If
            If DBHelper.GetString(HeadData("horei_sbt")) = "1" Then
                .rdoHorei_sbt1.Checked = True
            End If
            If DBHelper.GetString(HeadData("horei_sbt")) = "2" Then
                .rdoHorei_sbt2.Checked = True
            End If
            'Ver4 多数口対応 start

            If ProcessMode = "1" Then '1:修正
                ' In mode "1", the piece count is written only while the box is enabled, so a
                ' disabled box keeps its current text. Other modes always overwrite it.
                If .txtYuso_kosu.Enabled Then
                    .txtYuso_kosu.Text = DBHelper.GetString(HeadData("yuso_kosu"))         ' (m147_a_郵送個数)
                End If
            Else
                .txtYuso_kosu.Text = DBHelper.GetString(HeadData("yuso_kosu"))         ' (m147_a_郵送個数)
            End If
            'Ver4 多数口対応 end
            '引換金(引換券)種類区分
            If DBHelper.GetString(HeadData("hikikaekin_syuyaku_kbn")) = "1" Then
                ' Only "1" checks the exchange box; other values clear it.
                .chkHikikaekin_syuyaku_kbn.Checked = True                                                       ' (m72_引換金（引換券）種類区分)
            Else
                .chkHikikaekin_syuyaku_kbn.Checked = False
            End If
            '注文日付
            .txtOrder_ymd.Text = DBHelper.GetString(HeadData("field_yobi07"))
        End With
        ''■画面形成-11
        With m_form.Ucl420107H02P01V01_Value_171
            '個数をグリッドに設定
            For Each orderDetail As DataRow In dtDetail.Rows
                ' Detail rows are changed in place before binding. A blank tax-rate class is
                ' replaced with code_no from the first row of the sorted code list, and other
                ' values are trimmed. When any blank occurs, that code list must return at least
                ' one row, because Rows(0) is read without a check.
                If DBHelper.GetString(orderDetail("tax_rate_kbn")).Trim = String.Empty Then
                    orderDetail("tax_rate_kbn") = DBHelper.GetString(Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim()
                Else
                    orderDetail("tax_rate_kbn") = DBHelper.GetString(orderDetail("tax_rate_kbn")).Trim
                End If
            Next
            ' The grid is bound only after the loop, so it shows the normalised tax-rate values.
            .frgGrid.DataSource = dtDetail
        End With
        ''■画面形成-12
        With m_form.Ucl420107H02P01V01_Value_081
            '配達指定最終希望日付
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(HeadData("haitatsushitei_ymd"))                           ' (m29_配達指定最終希望日付)
            ' 配達指定時間帯区分 ＝ X:m30_配達指定時間帯区分
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(HeadData("haitatsushitei_zon_kbn"))           ' (m30_配達指定時間帯区分)
            ' 打切期間 ＝ X行目：m66_打切期間
            .cmbTomeoki_kikan.SelectedValue = DBHelper.GetString(HeadData("tomeoki_kikan"))                             ' (m66_打切期間)
            'ローソン
            Me.m_cvs_hanbetsu_cd = "0"
            ' The m_cvs_ fields are reset first, with the class code set to "0" and the rest
            ' empty. Only the final Else branch below puts record values into them.
            Me.m_cvs_gyosya_cd = String.Empty
            Me.m_cvs_cvs_cd = String.Empty
            Me.m_cvs_tenpo_cd = String.Empty
            ' Class "6" ticks the pickup-place box and fills the three combos. "0" clears them.
            ' Any other class unticks the box and keeps its codes in the m_cvs_ fields instead.
            If DBHelper.GetString(HeadData("cvs_hanbetsu_cd")) = "6" Then
                .chkShiteibasyo_Flg.Checked = True
                .cmbShiteibasyo_kibou1.SelectedValue = DBHelper.GetString(HeadData("cvs_gyosya_cd"))
                .cmbShiteibasyo_kibou2.SelectedValue = DBHelper.GetString(HeadData("cvs_cvs_cd"))
                .cmbShiteibasyo_chime.SelectedValue = DBHelper.GetString(HeadData("cvs_tenpo_cd"))
            ElseIf DBHelper.GetString(HeadData("cvs_hanbetsu_cd")) = "0" Then
                .chkShiteibasyo_Flg.Checked = False
                .cmbShiteibasyo_kibou1.SelectedValue = String.Empty
                .cmbShiteibasyo_kibou2.SelectedValue = String.Empty
                .cmbShiteibasyo_chime.SelectedValue = String.Empty
            Else
                '他社
                .chkShiteibasyo_Flg.Checked = False
                ' In this branch the three place combos are not written, so they keep their
                ' previous selections.
                Me.m_cvs_hanbetsu_cd = DBHelper.GetString(HeadData("cvs_hanbetsu_cd"))
                Me.m_cvs_gyosya_cd = DBHelper.GetString(HeadData("cvs_gyosya_cd"))
                Me.m_cvs_cvs_cd = DBHelper.GetString(HeadData("cvs_cvs_cd"))
                Me.m_cvs_tenpo_cd = DBHelper.GetString(HeadData("cvs_tenpo_cd"))
            End If
        End With
        ''■画面形成-13
        With m_form.Ucl420107H02P01V01_Value_091
            '郵便物等
            '単位 1:同一あり  0:同一なし ＝ ○：t110_郵送依頼基本．yupack_doitsuwari_kbn 　
            If DBHelper.GetString(HeadData("yupack_doitsuwari_kbn")) = "1" And _
            DBHelper.GetString(HeadData("yupack_fukusuwari_kbn")) = "0" Then
                ' The split radios are chosen by the pairs 1/0, 0/1 and 0/0 of the two columns. A
                ' 1/1 pair selects none and leaves the earlier state.
                .rdoYupack_doitsuwari_kbn.Checked = True
            End If
            If DBHelper.GetString(HeadData("yupack_doitsuwari_kbn")) = "0" And _
            DBHelper.GetString(HeadData("yupack_fukusuwari_kbn")) = "1" Then
                .rdoYupack_fukusuwari_kbn.Checked = True
            End If
            If DBHelper.GetString(HeadData("yupack_doitsuwari_kbn")) = "0" And _
            DBHelper.GetString(HeadData("yupack_fukusuwari_kbn")) = "0" Then
                .rdoWari_kbn0.Checked = True
            End If

            '合算ロジック
            Dim decUnchin_amn As Long
            Dim decFukuro_unchin As Long
            Dim decKihon_ryokin As Long
            Dim decWarimashi_amn As Long
            Dim decHorei_amn As Long
            Dim decWaribiki_amn As Long
            Dim decYuubinsyokei_amn As Long
            Dim decDaibiki_hikikae_amn As Long
            Dim decChosei_amn As Long
            Dim decSonota_amn As Long
            Dim decUnchin_shohi_amn As Long
            Dim decRyosyu_amn As Long
            Dim ryokin_unchin_amt As Long '料金運賃小計
            Dim tokushu_ryokin_amt As Long '特殊料金小計
            Dim unchin_total_amt As Long '運賃合計

            ' Each amount is read as a Long, so fractional parts are not kept. Only some of these
            ' values feed the figures below.
            decUnchin_amn = DBHelper.GetLong(HeadData("unchin_amn"))
            decFukuro_unchin = DBHelper.GetLong(HeadData("fukurounchin_amn"))
            decKihon_ryokin = DBHelper.GetLong(HeadData("kihonryokin_amn"))
            decWarimashi_amn = DBHelper.GetLong(HeadData("warimashi_amn"))
            decHorei_amn = DBHelper.GetLong(HeadData("horei_amn"))
            decWaribiki_amn = DBHelper.GetLong(HeadData("waribiki_amn"))
            decYuubinsyokei_amn = DBHelper.GetLong(HeadData("yuubinsyokei_amn"))
            decDaibiki_hikikae_amn = DBHelper.GetLong(HeadData("daibiki_hikikae_amn"))
            decChosei_amn = DBHelper.GetLong(HeadData("chosei_amn"))
            decSonota_amn = DBHelper.GetLong(HeadData("sonota_amn"))
            decUnchin_shohi_amn = DBHelper.GetLong(HeadData("unchinshohizei_amn"))
            ' The derived figures work as follows. With unchin 1000, fukuro 200 and waribiki 150,
            ' the fare subtotal is 1,050. With warimashi 300 and daibiki_hikikae 260, the special
            ' fee subtotal is 560. The total shown is ryosyu_amn as stored, not a sum of the
            ' subtotals.
            decRyosyu_amn = DBHelper.GetLong(HeadData("ryosyu_amn"))
            '料金運賃小計
            ryokin_unchin_amt = decUnchin_amn + decFukuro_unchin - decWaribiki_amn
            '特殊料金小計
            tokushu_ryokin_amt = decWarimashi_amn + decDaibiki_hikikae_amn
            '運賃合計
            unchin_total_amt = decRyosyu_amn
            '値の設定
            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            ' The "#,##0" format shows zero as "0" and a negative result with a leading minus
            ' sign.
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")
        End With
        'メモ
        With m_form.Ucl420107H02P01V01_Value_161
            'フリーコメント
            .txtFree_biko01.Text = DBHelper.GetString(HeadData("free_biko01"))
            ' The ten free comment boxes are copied one to one from free_biko01 to free_biko10.
            .txtFree_biko02.Text = DBHelper.GetString(HeadData("free_biko02"))
            .txtFree_biko03.Text = DBHelper.GetString(HeadData("free_biko03"))
            .txtFree_biko04.Text = DBHelper.GetString(HeadData("free_biko04"))
            .txtFree_biko05.Text = DBHelper.GetString(HeadData("free_biko05"))
            .txtFree_biko06.Text = DBHelper.GetString(HeadData("free_biko06"))
            .txtFree_biko07.Text = DBHelper.GetString(HeadData("free_biko07"))
            .txtFree_biko08.Text = DBHelper.GetString(HeadData("free_biko08"))
            .txtFree_biko09.Text = DBHelper.GetString(HeadData("free_biko09"))
            .txtFree_biko10.Text = DBHelper.GetString(HeadData("free_biko10"))
        End With
        'プリント№
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The print number combo's items are rebuilt through SetPrintNoControl from
            ' GetDataForPrintNo before any value is selected. The selection below therefore works
            ' against this new list.
            Dim headDataForPrint As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData()

            headDataForPrint = GetDataForPrintNo()
            SetPrintNoControl(headDataForPrint, .cmbPrint_no)

            ' For a blank stored print number, mode "2" sets SelectedValue to the empty string.
            ' Other modes may pick an item automatically.
            If DBHelper.GetString(HeadData("print_no")).Trim.Equals(String.Empty) Then
                If ProcessMode = "2" Then
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(HeadData("print_no")).Trim
                Else
                    ' An item is picked only when the combo is enabled, holds exactly two items
                    ' and has nothing or index 0 selected. In that case index 1, the only entry
                    ' after the first, is chosen.
                    If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled Then
                        .cmbPrint_no.SelectedIndex = 1
                    End If
                End If
            Else
                ' A non-blank stored print number is selected by value, whatever the mode.
                .cmbPrint_no.SelectedValue = DBHelper.GetString(HeadData("print_no")).Trim
            End If
        End With


        ' The current time is taken once and passed with jikogns to calculateSoutatsuDate. The
        ' arrival label is written only when that call returns True, and otherwise keeps its
        ' previous text.
        Dim nowDateTime As DateTime = DateTime.Now
        Dim jikogns As String = String.Empty
        If calculateSoutatsuDate(dtHead, nowDateTime, jikogns) Then
            ' When the weight class set earlier is checked, one day is added. The label shows the
            ' date as yyyy/MM/dd, followed by a space and the jikogns text.
            If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked Then
                nowDateTime = nowDateTime.AddDays(1)
            End If
            m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", nowDateTime, jikogns)
        End If
    End Sub

#End Region


End Class
