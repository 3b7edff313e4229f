' Loads one record into the entry form: each column of the first header row goes into the matching
' text box, check box, radio button or combo box across the form's panels, and the detail table is
' bound to the grid. In mode "2" it first keeps the row's key columns in stKeys and sets m_Conveni
' from the print number's configuration. Several displayed values come from lookups rather than
' the row: the sort number and delivery office by postal code, the requester's JIS code, group and
' set-product names, and a default tax-rate code for detail rows. It also rebuilds the m_cvs_*
' fields and ends by asking calculateSoutatsuDate for the expected delivery date and time.
Option Explicit On
Option Strict On

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity


Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

#Region "Set Form Data"
    ''' <summary>
    ''' dtHead must hold at least one row, because Rows(0) is read unguarded, and every header value
    ''' below comes from that single row. ProcessMode is compared with "1" and "2" only. Any other
    ''' value follows the non-"1" path for honorifics and parcel count and the non-"2" path for the
    ''' print number combo.
    ''' </summary>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)
        Dim row As DataRow = dtHead.Rows(0)

        ' Reset on every call so a flag found for an earlier record cannot carry over; only the
        ' mode "2" lookup below can set it again.
        m_Conveni = False
        If ProcessMode = "2" Then
            '印刷管理Noの取得
            Dim kanri_no As String = DBHelper.GetString(row.Item("kanri_no"))
            Dim meisai_no As String = DBHelper.GetString(row.Item("meisai_no"))
            Dim meisai_eda_no As String = DBHelper.GetString(row.Item("meisai_eda_no"))
            ' Trimmed so that a print number made only of blanks counts as empty in the
            ' IsNullOrEmpty test and skips the lookup.
            Dim print_no As String = DBHelper.GetString(row.Item("print_no")).Trim()

            ' 構造体に保持
            Me.stKeys.kanri_no = kanri_no
            Me.stKeys.meisai_no = meisai_no
            Me.stKeys.meisai_eda_no = meisai_eda_no

            ' trxDt is only assigned when print_no is non-empty, so it is used only inside that
            ' branch.
            Dim trxDt As DataTable
            If Not String.IsNullOrEmpty(print_no) Then
                ' GetPrintNoData receives a new T070DpcPlnTrxData object and the trimmed print
                ' number and returns a table; only its first row's convenience_uketori_kbn is
                ' checked.
                trxDt = T070PrtLblCnfMst.GetPrintNoData(New T070DpcPlnTrxHer.T070DpcPlnTrxData, print_no)
                ' AndAlso short-circuits, so an empty result never reaches Rows(0) and m_Conveni
                ' simply stays False.
                If trxDt.Rows.Count > 0 AndAlso (DBHelper.GetString(trxDt.Rows(0)("convenience_uketori_kbn")).Equals("1")) Then
                    '元コンビニフラグを取得
                    m_Conveni = True
                End If
            End If
        End If

        '元担当者/元PC/元ログイン
        CType(Me.m_form.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id, ListControl).SelectedValue = String.Format("{0},{1},{2}", _
                      Core.ReplaceNullValueAsString(row.Item("moto_commember_id"), "").Trim(), _
                      Core.ReplaceNullValueAsString(row.Item("moto_pc_id"), "").Trim(), _
                      Core.ReplaceNullValueAsString(row.Item("moto_login_user_id"), "").Trim())
        '先担当者/先PC/先ログイン
        ' The ids keep their padding: GetMemberUserList builds VALUE_MEMBER from the padded columns.
        CType(Me.m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id, ListControl).SelectedValue = String.Format("{0},{1},{2}", _
                       Core.ReplaceNullValueAsString(row.Item("saki_com_member_id"), ""), _
                       Core.ReplaceNullValueAsString(row.Item("saki_com_pc_id"), ""), _
                       Core.ReplaceNullValueAsString(row.Item("saki_login_user_id"), ""))

        '集荷希望区分　
        With Me.m_form.Ucl420107H02P01V01_Value_11_011
            ' Flag columns throughout compare against "1". Any other value, including null or
            ' empty, unchecks the box, and the explicit Else clears a state left by a previously
            ' loaded record.
            If DBHelper.GetString(row.Item("syuka_kibou_kbn")) = "1" Then
                CType(.chkSyuka_kibou_kbn, CheckBox).Checked = True
            Else
                CType(.chkSyuka_kibou_kbn, CheckBox).Checked = False
            End If

            '集荷希望日　
            .txtSyuka_ymd.Text = DBHelper.GetString(row.Item("syuka_ymd"))
            '集荷ゾーン区分
            If DBHelper.GetString(row.Item("syuka_zon_kbn")) = Me.YUPACK_KANYI Then
                ' A zone equal to YUPACK_KANYI selects option 1 and every other value, empty
                ' included, selects option 2, so one of the pair always ends up checked.
                CType(.rdoSyuka_zon_kbn1, RadioButton).Checked = True
            Else
                CType(.rdoSyuka_zon_kbn2, RadioButton).Checked = True
            End If
        End With


        '－受付日　
        CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd, Label).Text = DBHelper.GetInt(row.Item("uketsuke_ymd")).ToString("####/##/##")
        '配送予定日　
        Me.m_form.Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Text = DBHelper.GetString(row.Item("haisoyoteidd_ymd"))
        '配送予定時間区分
        If DBHelper.GetString(row.Item("haisoyoteitime_kbn")) = Me.YUPACK_KANYI Then
            ' Same rule as the pickup zone: only a value equal to YUPACK_KANYI selects option 1,
            ' everything else selects option 2.
            CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.rdoHaisoyoteitime_kbn1, RadioButton).Checked = True
        Else
            CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.rdoHaisoyoteitime_kbn2, RadioButton).Checked = True
        End If
        '出荷期限日　
        Me.m_form.Ucl420107H02P01V01_Value_01_011.txtSyukka_kigen_ymd.Text = DBHelper.GetString(row.Item("syukka_kigen_ymd"))

        '届け期限日　
        Me.m_form.Ucl420107H02P01V01_Value_01_011.txtTochaku_kigen_ymd.Text = DBHelper.GetString(row.Item("tochaku_kigen_ymd"))

        'お客様管理No　
        CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.txtOkyakusama_kanri_no, TextBox).Text = DBHelper.GetString(row.Item("okyakusama_kanri_no")).Trim()
        '受注No　
        CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.txtJyuchu_no, TextBox).Text = DBHelper.GetString(row.Item("jyuchu_no"))
        'ツイセキNo　
        CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no, TextBox).Text = DBHelper.GetString(row.Item("tsuiseki_no"))
        '代表追跡No
        CType(Me.m_form.Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no, TextBox).Text = DBHelper.GetString(row.Item("daihyo_tsuiseki_no"))

        ' The type radio group is driven by the pair motochaku_sbt/daibiki_sbt through three
        ' independent tests: 0/0 selects rdoMoto_sbt, 1/0 selects rdoChaku_sbt, 0/1 selects
        ' rdoDaibiki_sbt. Any other pair, such as 1/1 or blanks, selects nothing here and leaves
        ' the group as it was.
        With Me.m_form.Ucl420107H02P01V01_Value_02_021
            'ゆうパック種別
            If DBHelper.GetString(row.Item("motochaku_sbt")) = "0" And DBHelper.GetString(row.Item("daibiki_sbt")) = "0" Then
                CType(.rdoMoto_sbt, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("motochaku_sbt")) = "1" And DBHelper.GetString(row.Item("daibiki_sbt")) = "0" Then
                CType(.rdoChaku_sbt, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("motochaku_sbt")) = "0" And DBHelper.GetString(row.Item("daibiki_sbt")) = "1" Then
                CType(.rdoDaibiki_sbt, RadioButton).Checked = True
            End If

            'かき留め種別　
            If DBHelper.GetString(row.Item("kakitome_security_sbt")) = "0" Then
                ' Only "0" selects rdoKakitome_security_sbt0; any other value, including empty,
                ' selects rdoKakitome_security_sbt2.
                CType(.rdoKakitome_security_sbt0, RadioButton).Checked = True
            Else
                CType(.rdoKakitome_security_sbt2, RadioButton).Checked = True
            End If
            '重量種別　'//V4.6 20081020
            If DBHelper.GetString(row.Item("field_yobi05")) = "1" Then
                '重量種別 "1" 
                CType(.rdo_Jyuryo_sbt1, RadioButton).Checked = True
            Else
                '重量種別 "0" 
                CType(.rdo_Jyuryo_sbt0, RadioButton).Checked = True
            End If

            '損害要償額
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(row.Item("songaiyosyo_amn"))
        End With

        ' Each cash-on-delivery amount is written twice: once to a display control and once to a
        ' Decimal field on the panel, so code reading the fields gets numbers rather than
        ' formatted text.
        With Me.m_form.Ucl420107H02P01V01_Value_031
            '代引品代
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(row.Item("daibiki_shinadai_kingaku"))
            '消費税 
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(row.Item("daibiki_shinashohizei_kingaku"))
            ' Same column as txtDaibiki_shinadai_kingaku above, converted with GetDecimal so the
            ' field holds the numeric value behind the text.
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(row.Item("daibiki_shinadai_kingaku"))
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(row.Item("daibiki_shinakazei_kingaku"))
            '内税/印紙
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(row.Item("daibiki_shinainshizei_kingaku"))
            ' "#,##0" groups thousands and shows no decimals, e.g. 1234567 becomes "1,234,567" and
            ' 0 becomes "0"; any fractional part is rounded away in the label only, while the
            ' field keeps the full Decimal.
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(row.Item("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            '外税送金額
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(row.Item("daibiki_shinasokin_kingaku"))
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(row.Item("daibiki_shinasokin_kingaku")).ToString("#,##0")
            '送金額
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(row.Item("daibiki_shinasokin_amn"))
            CType(.lblDaibiki_shinasokin_amn, Label).Text = DBHelper.GetDecimal(row.Item("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        ' The airport delivery-day combo below is selected by a composite "a,b,c" key built from
        ' three columns, like the member combos above; a null column becomes an empty part, so
        ' values X, null, Z give "X,,Z" and only match an item whose value has that exact shape.
        With Me.m_form.Ucl420107H02P01V01_Value_131
            '空港利用区分　　
            If DBHelper.GetString(row.Item("kukoriyo_kbn")) = "1" Then
                CType(.rdoKukoriyo_kbn1, RadioButton).Checked = True
            Else
                CType(.rdoKukoriyo_kbn0, RadioButton).Checked = True
            End If

            '空港利用配達日　
            CType(.cmbKuko_delvrydaynumutlmapIds, ListControl).SelectedValue = _
                String.Format("{0},{1},{2}", _
                    Core.ReplaceNullValueAsString(row.Item("kuko_delvrydaynumutlmapIds"), ""), _
                    Core.ReplaceNullValueAsString(row.Item("kuko_delvrydaynumpslnum"), ""), _
                    Core.ReplaceNullValueAsString(row.Item("kuko_delvrydaynumobscod"), ""))
            '利用便名 
            CType(.txtRiyobin_nm, TextBox).Text = DBHelper.GetString(row.Item("riyobin_nm"))
            '但し書（余暇）クラブ名
            CType(.cmbLeisure_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("leisure_kbn"))
            '但し書（余暇）開催日
            .txtPlay_ymd.Text = DBHelper.GetString(row.Item("play_ymd"))
            '但し書（余暇）開催時
            CType(.cmbPlay_hh, ListControl).SelectedValue = DBHelper.GetString(row.Item("play_hh"))
            '但し書（余暇）本数
            CType(.txtClub_honsu, TextBox).Text = DBHelper.GetString(row.Item("club_honsu"))
            '但し書（余暇）返送日　
            .txtFukurosyuka_ymd.Text = DBHelper.GetString(row.Item("fukurosyuka_ymd"))
        End With

        ' The group name is looked up from the text just placed in txtTodoke_group_cd, so the
        ' label always follows the code shown on screen rather than a stored name.
        With Me.m_form.Ucl420107H02P01V01_Value_141
            '届先グループコード　
            CType(.txtTodoke_group_cd, TextBox).Text = DBHelper.GetString(row.Item("todoke_group_cd"))

            ' 届先グループコードから、届先グループ名を取得し、画面表示する　'V1.6 20081020 
            .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(CType(.txtTodoke_group_cd, TextBox).Text)
        End With

        ' The postal code is written first because the sort-number lookup below reads it back from
        ' the control.
        With Me.m_form.Ucl420107H02P01V01_Value_041
            '届先顧客郵便番号
            CType(.txtTodoke_kokyaku_zip, MaskedTextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_zip"))

            ' The lookup key is the masked box's Value converted to a string, not the raw column,
            ' so whatever the control's Value yields after the Text assignment decides the match.
            Dim dt As DataTable
            '仕分番号
            dt = T021SortNo.FindByPrimaryKey(CObj(.txtTodoke_kokyaku_zip.Value).ToString())
            ' On a hit, the three sort-number parts are joined with "-" for the label and
            ' concatenated for shiwake_no; parts "12", "345" and "67" give label "12-345-67" and
            ' shiwake_no "1234567". Only the first matching row is used.
            If dt.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = dt.Rows(0).Item("SrtNumTmnNum").ToString() & "-" & dt.Rows(0).Item("SrtNumDlvStoNum").ToString() & "-" & dt.Rows(0).Item("SrtNumDlvStoSrt").ToString()
                .lblHaitatsuten_nm.Text = dt.Rows(0).Item("OfficeName").ToString()
                .shiwake_no = dt.Rows(0).Item("SrtNumTmnNum").ToString() & dt.Rows(0).Item("SrtNumDlvStoNum").ToString() & dt.Rows(0).Item("SrtNumDlvStoSrt").ToString()
                ' The delivery office code comes from DlvOBsCod of the same row, so shiwake_no and
                ' haiten_cd always describe the same office.
                .haiten_cd = dt.Rows(0).Item("DlvOBsCod").ToString()
            Else
                ' On a miss all four values are cleared, so sort data from a previously loaded
                ' record never stays on screen or in the fields.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If

            '届先顧客住所
            CType(.txtTodoke_kokyaku_adr1, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_adr1"))
            CType(.txtTodoke_kokyaku_adr2, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_adr2"))
            CType(.txtTodoke_kokyaku_adr3, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_adr3"))
            '届先顧客名１　　　
            CType(.txtTodoke_kokyaku1_nm, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku1_nm"))
            '届先顧客名２　　　
            CType(.txtTodoke_kokyaku2_nm, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku2_nm"))
            '呼称
            '修正　16.04.06
            If ProcessMode = "1" Then
                '新規登録の場合、届先敬称区分＝0の場合、ブランク()を表示する
                If DBHelper.GetString(row.Item("todoke_keisho_kbn")).Trim = "" Then
                    ' In mode "1" a blank honorific (whitespace counts, because of Trim) is
                    ' defaulted by input_kbn: "B" selects "0", anything else selects the empty
                    ' value.
                    If DBHelper.GetString(row.Item("input_kbn")).Trim = "B" Then
                        CType(.cmbTodoke_keisho_kbn, ListControl).SelectedValue = "0"
                    Else
                        CType(.cmbTodoke_keisho_kbn, ListControl).SelectedValue = ""
                    End If
                Else
                    ' A non-blank honorific is used as stored, without trimming, so it must equal
                    ' a combo value exactly.
                    CType(.cmbTodoke_keisho_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("todoke_keisho_kbn"))
                End If
            Else
                ' Outside mode "1" the stored honorific is copied unchanged, with no default for
                ' blanks.
                CType(.cmbTodoke_keisho_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("todoke_keisho_kbn"))

            End If
            '顧客キーコード　
            CType(.txtTodoke_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_key_cd"))

            '顧客電話番号　
            CType(.txtTodoke_kokyaku_tel, TextBox).Text = DBHelper.GetString(row.Item("todoke_kokyaku_tel"))
            'メールアドレス１　
            CType(.txtTodoke_mail1_adr, TextBox).Text = DBHelper.GetString(row.Item("todoke_mail1_adr"))

            '極度目区分　　
            If DBHelper.GetString(row.Item("todoke_kyokudome_kbn")) = "1" Then
                ' Only "1" checks the box; the Else unchecks it so a previous record's state is
                ' cleared.
                CType(.chkTodoke_kyokudome_kbn, CheckBox).Checked = True
            Else
                CType(.chkTodoke_kyokudome_kbn, CheckBox).Checked = False
            End If
            '極度目支店
            CType(.txtTodoke_kyokudome_zip, TextBox).Text = DBHelper.GetString(row.Item("todoke_kyokudome_shiten_nm"))

            'V2.3 20100218
            '極度目支店住所
            .todoke_kyokudome_adr = DBHelper.GetString(row.Item("todoke_kyokudome_adr"))
            '極度目支店郵便番号
            .todoke_kyokudome_zip = DBHelper.GetString(row.Item("todoke_kyokudome_zip"))

            Dim kyokudome_addr As String = DBHelper.GetString(row.Item("todoke_kyokudome_adr"))

            ' A non-empty address is shown in parentheses, e.g. "ABC" becomes "(ABC)"; a null or
            ' empty column clears the label instead of showing "()".
            If Not String.IsNullOrEmpty(kyokudome_addr) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", kyokudome_addr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            '極度目メールの利用　
            If DBHelper.GetString(row.Item("todoke_kyokudomemail_kbn")) = "1" Then
                ' Each notification setting maps "1" to option 1 and every other value to option
                ' 0, so one button of the pair is always checked.
                CType(.rdoTodoke_kyokudomemail_kbn1, RadioButton).Checked = True
            Else
                CType(.rdoTodoke_kyokudomemail_kbn0, RadioButton).Checked = True
            End If
            '配達完了通知の利用　
            If DBHelper.GetString(row.Item("todoke_haitatsumail_kbn")) = "1" Then
                CType(.rdoTodoke_haitatsumail_kbn1, RadioButton).Checked = True
            Else
                CType(.rdoTodoke_haitatsumail_kbn0, RadioButton).Checked = True
            End If

            '再配達通知の利用　
            If DBHelper.GetString(row.Item("todoke_saihaitatsumail_kbn")) = "1" Then
                CType(.rdoTodoke_saihaitatsumail_kbn1, RadioButton).Checked = True
            Else
                CType(.rdoTodoke_saihaitatsumail_kbn0, RadioButton).Checked = True
            End If
        End With


        With Me.m_form.Ucl420107H02P01V01_Value_051
            '依頼主と集荷先　　
            If DBHelper.GetString(row.Item("goirai_riyo_doitsu_kbn")) = "1" Then
                ' Only "1" checks the same-as-pickup box; any other value unchecks it.
                CType(.chkGoirai_riyo_doitsu_kbn, CheckBox).Checked = True
            Else
                CType(.chkGoirai_riyo_doitsu_kbn, CheckBox).Checked = False
            End If
            '依頼主顧客郵便番号　　
            CType(.txtGoirai_kokyaku_zip, MaskedTextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_zip"))
            '依頼主顧客住所　　
            CType(.txtGoirai_kokyaku_adr1, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_adr1"))
            CType(.txtGoirai_kokyaku_adr2, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_adr2"))
            CType(.txtGoirai_kokyaku_adr3, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_adr3"))
            '依頼主顧客名１
            CType(.txtGoirai_kokyaku1_nm, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku1_nm"))
            '依頼主顧客名２　　　
            CType(.txtGoirai_kokyaku2_nm, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku2_nm"))
            '依頼主JISCD　V2.2 20100107
            Dim goirai_zipcd As String = CObj(.txtGoirai_kokyaku_zip.Value).ToString().Replace("-", "").Replace("_", "")
            ' Dashes and underscores are stripped from the requester's postal code before the
            ' lookup, e.g. "123-4567" becomes "1234567"; the destination lookup above passes its
            ' Value without this stripping.
            Dim goirai_ddt As DataTable = T021SortNo.FindByPrimaryKey(goirai_zipcd)
            If goirai_ddt.Rows.Count > 0 Then
                ' On a hit the first row's JISCD goes to setGoiraiJisCd; on a miss an empty string
                ' is passed, so a previous record's code does not remain.
                setGoiraiJisCd(goirai_ddt.Rows(0).Item("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If
            '呼称修正　16.04.06　'確定IMPORT CSV'から出力だと初期値セットできなかった
            '呼称
            If ProcessMode = "1" Then
                ' The requester honorific follows the same mode "1" defaulting rule as the
                ' destination: blank with input_kbn "B" selects "0", blank otherwise selects the
                ' empty value.
                If DBHelper.GetString(row.Item("goirai_keisho_kbn")).Trim = "" Then
                    If DBHelper.GetString(row.Item("input_kbn")).Trim = "B" Then
                        CType(.cmbGoirai_keisho_kbn, ListControl).SelectedValue = "0"
                    Else
                        CType(.cmbGoirai_keisho_kbn, ListControl).SelectedValue = ""
                    End If

                Else
                    CType(.cmbGoirai_keisho_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("goirai_keisho_kbn"))
                End If
            Else
                ' Outside mode "1" the stored value is copied as it is, untrimmed.
                CType(.cmbGoirai_keisho_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("goirai_keisho_kbn"))
            End If
            '顧客キーコード　　　
            CType(.txtGoirai_kokyaku_key_cd, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_key_cd"))
            '顧客電話番号　　　
            CType(.txtGoirai_kokyaku_tel, TextBox).Text = DBHelper.GetString(row.Item("goirai_kokyaku_tel"))
            'メールアドレス１　
            CType(.txtGoirai_mail1_adr, TextBox).Text = DBHelper.GetString(row.Item("goirai_mail1_adr"))
            '依頼主メール送信区分 '2011/5/23 追加
            If DBHelper.GetString(row.Item("goirai_todokemail_kbn")) = "0" Then
                ' Unlike the other flags, here "0" is the special value: only "0" selects option 0
                ' and any other value, empty or null included, selects option 1.
                CType(.rdoGoirai_todokemail_kbn0, RadioButton).Checked = True
            Else
                CType(.rdoGoirai_todokemail_kbn1, RadioButton).Checked = True
            End If
        End With


        With Me.m_form.Ucl420107H02P01V01_Value_061
            '記事名   
            CType(.txtKiji1_nm, TextBox).Text = DBHelper.GetString(row.Item("kiji1_nm"))
            CType(.txtKiji2_nm, TextBox).Text = DBHelper.GetString(row.Item("kiji2_nm"))
        End With

        ' The set-product name is looked up from the code just written to the text box, so it
        ' always matches the code shown.
        With Me.m_form.Ucl420107H02P01V01_Value_151
            '集合商品コート　
            CType(.txtSetshohin_cd, TextBox).Text = DBHelper.GetString(row.Item("setshohin_cd"))
            '集合商品名　
            .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(CType(.txtSetshohin_cd, TextBox).Text)

            '集合商品区分　
            CType(.cmbSetshohin_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("setshohin_kbn"))
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_07_021
            '商品特記事項  '※2009/01/20 RSV2対応 ADD START ------------------------------------------------------------
            If DBHelper.GetString(row.Item("waremono_kbn")) = "1" Then
                ' The five handling notes each check their box only for "1" and uncheck it
                ' otherwise.
                CType(.chkWaremono_kbn, CheckBox).Checked = True
            Else
                CType(.chkWaremono_kbn, CheckBox).Checked = False
            End If
            If DBHelper.GetString(row.Item("binrui_kbn")) = "1" Then
                CType(.chkBinrui_kbn, CheckBox).Checked = True
            Else
                CType(.chkBinrui_kbn, CheckBox).Checked = False
            End If
            If DBHelper.GetString(row.Item("shitadumi_ng_kbn")) = "1" Then
                CType(.chkShitadumi_ng_kbn, CheckBox).Checked = True
            Else
                CType(.chkShitadumi_ng_kbn, CheckBox).Checked = False
            End If

            If DBHelper.GetString(row.Item("namamono_kbn")) = "1" Then
                CType(.chkNamamono_kbn, CheckBox).Checked = True
            Else
                CType(.chkNamamono_kbn, CheckBox).Checked = False
            End If
            If DBHelper.GetString(row.Item("sakasama_ng_kbn")) = "1" Then
                CType(.chkSakasama_ng_kbn, CheckBox).Checked = True
            Else
                CType(.chkSakasama_ng_kbn, CheckBox).Checked = False
            End If
            ' The size is selected by the stored value; no size default is applied here when it is
            ' blank.
            CType(.cmbSize_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("size_kbn"))
            ' The over-25kg box is always cleared on load; no column of the row feeds it.
            CType(.chkOver_25kg_kbn, CheckBox).Checked = False
            '※2009/01/20 RSV2対応 ADD END   ------------------------------------------------------------

            '包装種別
            If DBHelper.GetString(row.Item("horei_sbt")) = "0" Then
                ' Packaging type uses three separate tests for "0", "1" and "2"; any other value
                ' selects no button and leaves the group unchanged.
                CType(.rdoHorei_sbt0, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("horei_sbt")) = "1" Then
                CType(.rdoHorei_sbt1, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("horei_sbt")) = "2" Then
                CType(.rdoHorei_sbt2, RadioButton).Checked = True
            End If

            'V2.7 2010/12/7 追加
            If ProcessMode = "1" Then
                ' In mode "1" the parcel count is only written when its text box is enabled; a
                ' disabled box keeps its current text. Other modes always take the stored count.
                If CType(.txtYuso_kosu, Control).Enabled = True Then
                    .txtYuso_kosu.Text = DBHelper.GetString(row.Item("yuso_kosu"))
                End If
            Else
                .txtYuso_kosu.Text = DBHelper.GetString(row.Item("yuso_kosu"))
            End If

            '引換券出力処理　
            If DBHelper.GetString(row.Item("hikikaekin_syuyaku_kbn")) = "1" Then
                ' Only "1" checks the coupon output box; any other value unchecks it.
                CType(.chkHikikaekin_syuyaku_kbn, CheckBox).Checked = True
            Else
                CType(.chkHikikaekin_syuyaku_kbn, CheckBox).Checked = False
            End If

            'V2.7 2010/12/14 追加
            .txtOrder_ymd.Text = DBHelper.GetString(row.Item("field_yobi07"))


        End With

        With Me.m_form.Ucl420107H02P01V01_Value_171
            ' The loop edits dtDetail's rows in place before binding, so the grid and any other
            ' holder of this table see the normalized tax-rate codes.
            For Each drow As DataRow In dtDetail.Rows
                '消費税率区分の初期値
                If (DBHelper.GetString(drow("tax_rate_kbn")).Trim = "") Then
                    ' A blank tax-rate code is filled with code_no from the first row of the
                    ' sorted code list for the tax-rate category; the list is queried again for
                    ' every blank row, and it must hold at least one row.
                    drow("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim
                Else
                    ' A non-blank code is stored back trimmed, e.g. " 1 " becomes "1", so it
                    ' matches code values exactly.
                    drow("tax_rate_kbn") = DBHelper.GetString(drow("tax_rate_kbn")).Trim
                End If
            Next

            ' Binding happens after normalization so the grid shows the final tax-rate codes from
            ' the start.
            DirectCast(.frgGrid, C1.Win.C1FlexGrid.C1FlexGridBase).DataSource = dtDetail
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_081
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(row.Item("haitatsushitei_ymd"))
            CType(.cmbHaitatsushitei_zon_kbn, ListControl).SelectedValue = DBHelper.GetString(row.Item("haitatsushitei_zon_kbn"))
            '保管期間
            CType(.cmbTomeoki_kikan, ListControl).SelectedValue = DBHelper.GetString(row.Item("tomeoki_kikan"))

            ' The four convenience-store fields are reset before the branch so each load starts
            ' from hanbetsu "0" with empty codes; only the final Else overwrites them.
            Me.m_cvs_hanbetsu_cd = "0"
            Me.m_cvs_gyosya_cd = ""
            Me.m_cvs_cvs_cd = ""
            Me.m_cvs_tenpo_cd = ""
            '指定場所希望
            If DBHelper.GetString(row.Item("cvs_hanbetsu_cd")) = "6" Then
                ' Value "6" means a designated place: the box is checked and the three combos take
                ' the company, store-chain and branch columns, while the m_cvs_* fields keep their
                ' reset values.
                CType(.chkShiteibasyo_Flg, CheckBox).Checked = True
                CType(.cmbShiteibasyo_kibou1, ListControl).SelectedValue = DBHelper.GetString(row.Item("cvs_gyosya_cd"))
                CType(.cmbShiteibasyo_kibou2, ListControl).SelectedValue = DBHelper.GetString(row.Item("cvs_cvs_cd"))
                CType(.cmbShiteibasyo_chime, ListControl).SelectedValue = DBHelper.GetString(row.Item("cvs_tenpo_cd"))

            ElseIf DBHelper.GetString(row.Item("cvs_hanbetsu_cd")) = "0" Then 'コンビニ扱い区分が0の場合
                ' Value "0" unchecks the box and clears all three combos.
                CType(.chkShiteibasyo_Flg, CheckBox).Checked = False
                CType(.cmbShiteibasyo_kibou1, ListControl).SelectedValue = ""
                CType(.cmbShiteibasyo_kibou2, ListControl).SelectedValue = ""
                CType(.cmbShiteibasyo_chime, ListControl).SelectedValue = ""
            Else
                ' Any other value, empty included, unchecks the box, leaves the combos as they
                ' were and keeps the four columns in the m_cvs_* fields, e.g. "3" gives
                ' m_cvs_hanbetsu_cd "3".
                CType(.chkShiteibasyo_Flg, CheckBox).Checked = False
                Me.m_cvs_hanbetsu_cd = DBHelper.GetString(row.Item("cvs_hanbetsu_cd"))
                Me.m_cvs_gyosya_cd = DBHelper.GetString(row.Item("cvs_gyosya_cd"))
                Me.m_cvs_cvs_cd = DBHelper.GetString(row.Item("cvs_cvs_cd"))
                Me.m_cvs_tenpo_cd = DBHelper.GetString(row.Item("cvs_tenpo_cd"))
            End If

        End With

        ' The discount group uses the pair doitsuwari/fukusuwari: 1/0 selects the single discount,
        ' 0/1 the multiple discount, 0/0 no discount; any other pair, such as 1/1, selects
        ' nothing.
        With Me.m_form.Ucl420107H02P01V01_Value_091
            'ゆうパック単一割・複数割区分　
            If DBHelper.GetString(row.Item("yupack_doitsuwari_kbn")) = "1" And DBHelper.GetString(row.Item("yupack_fukusuwari_kbn")) = "0" Then
                CType(.rdoYupack_doitsuwari_kbn, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(row.Item("yupack_fukusuwari_kbn")) = "1" Then
                CType(.rdoYupack_fukusuwari_kbn, RadioButton).Checked = True
            End If
            If DBHelper.GetString(row.Item("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(row.Item("yupack_fukusuwari_kbn")) = "0" Then
                CType(.rdoWari_kbn0, RadioButton).Checked = True
            End If
            'V2.3 20100317 将来対応
            '運賃の計

            Dim unchin_amn As Long = DBHelper.GetLong(row.Item("unchin_amn"))  '運賃金額 
            ' All amounts are read as Long through GetLong, so the sums below are whole-number
            ' arithmetic.
            Dim fukurounchin_amn As Long = DBHelper.GetLong(row.Item("fukurounchin_amn")) ' 附属運賃金額 
            Dim kihonryokin_amn As Long = DBHelper.GetLong(row.Item("kihonryokin_amn")) '基本料金金額 
            Dim waremashi_amn As Long = DBHelper.GetLong(row.Item("warimashi_amn")) '割増金額
            Dim horei_amn As Long = DBHelper.GetLong(row.Item("horei_amn")) '包装金額 
            Dim waribiki_amn As Long = DBHelper.GetLong(row.Item("waribiki_amn")) ' 割引金額 
            Dim yuubinsyokei_amn As Long = DBHelper.GetLong(row.Item("yuubinsyokei_amn")) '郵便書簡加算額 
            Dim daibiki_hikikae_amn As Long = DBHelper.GetLong(row.Item("daibiki_hikikae_amn")) '代引引替金額 
            Dim chosei_amn As Long = DBHelper.GetLong(row.Item("chosei_amn")) '調整額金額 
            Dim sonota_amn As Long = DBHelper.GetLong(row.Item("sonota_amn")) '20100730_1 追加‖2010/08/05RA障害対応 その他金額はdb値に変更（条件無しの入力も含めるため）
            Dim unchinshohizei_amn As Long = DBHelper.GetLong(row.Item("unchinshohizei_amn")) '運賃消費税  
            Dim ryosyu_amn As Long = DBHelper.GetLong(row.Item("ryosyu_amn")) ' 領収金額 


            ' Fare shown = fare + attached fare − discount, e.g. 1000 + 200 − 100 = 1100,
            ' displayed as "1,100"; a larger discount gives a negative value such as "-100".
            Dim ryokin_unchin_amt As Long = unchin_amn + fukurounchin_amn - waribiki_amn '20100730_1 修正
            ' Special charges shown = surcharge + cash-on-delivery exchange amount, e.g. 300 + 260
            ' = 560.
            Dim tokushu_ryokin_amt As Long = waremashi_amn + daibiki_hikikae_amn
            ' The total label shows the stored receipt amount directly; it is not recomputed from
            ' the other amounts here.
            Dim unchin_total_amt As Long = ryosyu_amn '"20100730_1 修正

            ' All three labels use "#,##0": thousands separators, no decimals.
            CType(.ryokin_unchin_amt, Label).Text = ryokin_unchin_amt.ToString("#,##0")
            CType(.tokushu_ryokin_amt, Label).Text = tokushu_ryokin_amt.ToString("#,##0")
            CType(.unchin_total_amt, Label).Text = unchin_total_amt.ToString("#,##0")
        End With

        ' The ten free remark columns map one-to-one to the ten remark text boxes.
        With Me.m_form.Ucl420107H02P01V01_Value_161
            'フリー備考１　　　
            CType(.txtFree_biko01, TextBox).Text = DBHelper.GetString(row.Item("free_biko01"))
            'フリー備考２　　　
            CType(.txtFree_biko02, TextBox).Text = DBHelper.GetString(row.Item("free_biko02"))
            'フリー備考３　　　
            CType(.txtFree_biko03, TextBox).Text = DBHelper.GetString(row.Item("free_biko03"))
            'フリー備考４　　　
            CType(.txtFree_biko04, TextBox).Text = DBHelper.GetString(row.Item("free_biko04"))
            'フリー備考５　　　
            CType(.txtFree_biko05, TextBox).Text = DBHelper.GetString(row.Item("free_biko05"))
            'フリー備考６　　　
            CType(.txtFree_biko06, TextBox).Text = DBHelper.GetString(row.Item("free_biko06"))
            'フリー備考７　　　
            CType(.txtFree_biko07, TextBox).Text = DBHelper.GetString(row.Item("free_biko07"))
            'フリー備考８　　　
            CType(.txtFree_biko08, TextBox).Text = DBHelper.GetString(row.Item("free_biko08"))
            'フリー備考９　　　
            CType(.txtFree_biko09, TextBox).Text = DBHelper.GetString(row.Item("free_biko09"))
            'フリー備考１０　　
            CType(.txtFree_biko10, TextBox).Text = DBHelper.GetString(row.Item("free_biko10"))
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_02_021
            '印刷指示番号
            'Modify 20110718 印刷管理No =""の場合cmbPrint_noに対して処理　START
            If DBHelper.GetString(row.Item("print_no")).Trim.Equals(String.Empty) Then
                ' With a blank print number, mode "2" selects the empty value in the combo.
                If ProcessMode = "2" Then

                    CType(.cmbPrint_no, ListControl).SelectedValue = DBHelper.GetString(row.Item("print_no")).Trim()
                Else
                    If CType(.cmbPrint_no, ComboBox).SelectedIndex <= 0 And CType(.cmbPrint_no, ComboBox).Items.Count = 2 Then
                    ElseIf (CType(.cmbPrint_no, ComboBox).SelectedIndex <= 0) And CType(.cmbPrint_no, ComboBox).Items.Count = 2 And CType(.cmbPrint_no, Control).Enabled Then
                        CType(.cmbPrint_no, ComboBox).SelectedIndex = 1
                    End If
                End If

            Else
                ' A non-blank print number is selected by its trimmed value in every mode.
                CType(.cmbPrint_no, ListControl).SelectedValue = DBHelper.GetString(row.Item("print_no")).Trim()

            End If
            '20110718 印刷管理No =""の場合cmbPrint_noに対して処理　END

        End With

        ' sendDate starts at the current time and sendTime empty; these variables, as they stand
        ' after the call, are what the label shows.
        Dim sendDate As DateTime
        Dim sendTime As String
        ' 発送予定日と発送予定区分から発送予定時刻を取得する。
        sendDate = DateTime.Now()
        sendTime = String.Empty
        ' The label is written only when calculateSoutatsuDate returns True; otherwise it keeps
        ' its previous text.
        If calculateSoutatsuDate(dtHead, sendDate, sendTime) Then
            ' 送達予定日時の表示
            If CType(Me.m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1, RadioButton).Checked Then
                ' 重量種別が「超速達」の場合、翌日に設定
                sendDate = sendDate.AddDays(1)
            End If
            ' The date is formatted as year/month/day and followed by the time text after a single
            ' space. The one-day shift above reads the weight radio set earlier in this method
            ' from field_yobi05, so that assignment must stay before this block.
            CType(Me.m_form.Ucl420107H02P01V01_Value_081.LabelEx2, Label).Text = String.Format("{0:yyyy/MM/dd} {1}", sendDate, sendTime)
        End If

    End Sub
#End Region

End Class
