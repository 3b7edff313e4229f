' Part of a service class that moves data between an entry form and a T070DpcPlnTrxData record.
' GetData reads each panel of the form into the record: request, shipping, cash on delivery,
' recipient, sender, notes, item detail, delivery wishes and discount go into Head, and the
' product goes into a single Detail entry. It then copies fee amounts from the compareRow member
' and derives the combined cash-on-delivery class last. GetTemplateData runs GetData with flag 1
' on the class member tempData and returns it. ClearContinuousView prepares the form for the next
' entry from the selected template's settings, and ClearLoginView blanks the form and two of its
' panels.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

#Region "メンバー変数"
#End Region '"メンバー変数"

    ''' <summary>
    ''' Prepares the form for the next entry. The settings table is looked up with the template
    ''' combo's SelectedValue through ToString, so a template must be selected before this runs. The
    ''' record from GetDataForPrintNo fills the print-number combo. The Enabled assignments below
    ''' run after SetControlEnable and SetLabelEnabled, so these labels and fee controls are enabled
    ''' whatever those two calls set, before the layout overload is applied.
    ''' </summary>
    Public Overloads Sub ClearContinuousView()
        'テンプレート設定値の取得
        Dim dt As DataTable = EntTemplate.SelectSettingData(DirectCast(m_form.cmbTemplate, ComboBox).SelectedValue.ToString())
        Me.m_Conveni = False
        ' This local tempData hides the class member of the same name, so assigning it here leaves
        ' the member that GetTemplateData fills untouched.
        Dim tempData As T070DpcPlnTrxHer.T070DpcPlnTrxData
        tempData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        tempData = GetDataForPrintNo()
        Call SetPrintNoControl(tempData, m_form.Ucl420107H02P01V01_Value_021.cmbPrint_no)
        Call SetControlEnable(m_form.Controls, dt) 'Enable,ReadOnly設定
        Call SetLabelEnabled(m_form.Controls) 'ラベルのENABLE設定
        '明細部Enable設定 2012/07/26 ADD START
        m_form.Ucl420107H02P01V01_Value_071.lblTyuuijikou.Enabled = True
        '明細部Enable設定 2012/07/26 ADD END
        'V1.12 ADD START
        m_form.Ucl420107H02P01V01_Value_081.LabelEx1.Enabled = True
        m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Enabled = True
        'V1.12 ADD STOP
        '共通項目(料金関連)_2012/08/29_Add_start
        Dim obj09 As Ucl420107H02P01V01_Value_09
        obj09 = m_form.Ucl420107H02P01V01_Value_091
        obj09.btnRyokinKeisan.Enabled = True
        obj09.lblWari_kbn.Enabled = True
        obj09.Label1.Enabled = True
        obj09.Label2.Enabled = True
        obj09.Label3.Enabled = True
        obj09.Label5.Enabled = True
        obj09.Label6.Enabled = True
        obj09.ryokin_unchin_amt.Enabled = True
        obj09.tokushu_ryokin_amt.Enabled = True
        obj09.unchin_total_amt.Enabled = True
        '共通項目(料金関連)_2012/08/29_Add_end
        If dt.Rows.Count > 0 Then
            ' The layout overload only runs when the template has at least one settings row; with
            ' an empty table the enable settings made above stand as they are.
            Call ClearContinuousView(m_form.Controls, dt) 'レイアウトに従って編集
        End If
        'ComboBoxにフォーカスが充てられていない場合にComboBoxにフォーカスを当てる。 ADD 2012/07/26
        With m_form.Ucl420107H02P01V01_Value_021
            ' Picks the only real choice automatically: when the combo holds exactly two items, is
            ' enabled and has nothing past index 0 selected, index 1 is chosen. Example:
            ' Items.Count 2 and SelectedIndex -1 gives 1; with Items.Count 3 the combo is left
            ' alone. And (not AndAlso) evaluates all three tests every time.
            If .cmbPrint_no.SelectedIndex <= 0 And
               .cmbPrint_no.Items.Count = 2 And
               .cmbPrint_no.Enabled = True Then
                .cmbPrint_no.SelectedIndex = 1
            End If
        End With
        ' These three calls come last, after the template layout and the print-number choice have
        ' been applied to the controls.
        Call m_form.Ucl420107H02P01V01_Value_041.SetControls(True) '2012/09 郵便番号_市区町村・事業所名取得クラス
        Call SetSbtEnable(0)
        Call ShiteibasyoCheck() 'V1.16 ADD
    End Sub

    ''' <summary>
    ''' Returns the form to an empty state. Panels 031 and 071 are cleared by their own ClearView
    ''' methods after the form-wide clear; GetData reads several of their values as properties
    ''' rather than control text.
    ''' </summary>
    Public Sub ClearLoginView()
        Call ClearView(m_form.Controls)
        Me.m_form.Ucl420107H02P01V01_Value_031.ClearView()
        Me.m_form.Ucl420107H02P01V01_Value_071.ClearView()
    End Sub

    ''' <summary>
    ''' Fills the passed record from the form. GetTemplateData passes argFlg 1; at 2 (copy)
    ''' template_no is blanked when no template is selected, and the recipient block may be left
    ''' empty. A Head field is only written when its branch runs, so where no radio button of a
    ''' group is checked the record keeps whatever it held before.
    ''' </summary>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        ' A fresh list on every call, so repeated calls never pile up detail rows; exactly one
        ' entry is added further down.
        T070DpcPlnTrxData.Detail = New ArrayList

        '.H2インクルードをのけることによりgyomu_cdをけした
        'ヘッダ部出力(H2でCopy)
        T070DpcPlnTrxData.Head.input_kbn = "1" '入力区分
        ' With a template selected, its value becomes template_no. With none selected, a copy
        ' (argFlg 2) clears template_no, while any other flag leaves the value the record already
        ' had.
        If DirectCast(Me.m_form.cmbTemplate, ComboBox).SelectedValue IsNot Nothing Then
            'テンプレート選択時
            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(DirectCast(Me.m_form.cmbTemplate, ComboBox).SelectedValue) 'テンプレート№
        End If
        If argFlg = 2 And DirectCast(Me.m_form.cmbTemplate, ComboBox).SelectedValue Is Nothing Then
            'コピー押下時、テンプレート未選択の場合
            T070DpcPlnTrxData.Head.template_no = Nothing 'テンプレート№
        End If

        '受付番号(H2でCopy) ＤＢ設定せず
        '上から下の順
        '明細番号(H2でCopy)
        T070DpcPlnTrxData.Head.meisai_no = "1"
        '明細枝番号(H2でCopy)
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"
        '郵便物種別(H2でCopy)
        T070DpcPlnTrxData.Head.yubin_sbt = "0" '郵便物種別

        '■依頼情報
        With Me.m_form.Ucl420107H02P01V01_Value_011
            '受付日
            T070DpcPlnTrxData.Head.uketsuke_ymd = .UketsukeDate
            'コピー不要
            '配送予定年月日
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            '配送予定時間区分
            If DirectCast(.rdoHaisoyoteitime_kbn1, RadioButton).Checked = True Then
                ' The first time radio gives YUPACK_KANYI; any other state, including none
                ' checked, gives YUBIAN_KANYI.
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
        End With

        '■配送情報
        With Me.m_form.Ucl420107H02P01V01_Value_021
            'Ucl420107H02P01V01_Value_02
            '送り種別
            If DirectCast(.rdoMoto_sbt, RadioButton).Checked = True Then
                '元払い
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If

            ' Payment type maps to two flags: rdoMoto_sbt gives motochaku 0 and daibiki 0,
            ' rdoChaku_sbt gives 1 and 0, and rdoDaibiki_sbt gives 0 and 1. The checks run in
            ' sequence, so if several were checked the last one wins, and with none checked both
            ' flags keep their prior values.
            If DirectCast(.rdoChaku_sbt, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "1"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If
            If DirectCast(.rdoDaibiki_sbt, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If
            'かきとめ敬遠
            If DirectCast(.rdoKakitome_security_sbt0, RadioButton).Checked = True Then
                ' Only 0 or 2 come out of this step: 0 when rdoKakitome_security_sbt0 is checked,
                ' 2 for any other state.
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If

            If DirectCast(.rdo_Jyuryo_sbt0, RadioButton).Checked = True Then
                ' field_yobi05 records the rdo_Jyuryo_sbt group: 0 when its first button is
                ' checked, 1 otherwise.
                T070DpcPlnTrxData.Head.field_yobi05 = "0"
            Else
                T070DpcPlnTrxData.Head.field_yobi05 = "1"
            End If

            '印刷No
            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(DirectCast(.cmbPrint_no, ComboBox).SelectedValue).Trim
            '送り状作成額
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")
        End With

        '■代引き情報
        With Me.m_form.Ucl420107H02P01V01_Value_031
            '代引き品代金額
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            '代引き品代消費税額
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")
            '代引き品代課税金額
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString()
            '代引き品代内消費税額
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString()
            '代引き品代その他金額
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString()
            '代引き手数料
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString()
        End With

        '■送付情報
        With Me.m_form.Ucl420107H02P01V01_Value_041
            'ＯＫと変わるならコピーしない為コピーかつ２個以上の時コピーしない
            '届け先カナ氏名
            If argFlg = 2 And DBHelper.GetInt(yuso_kosu) >= 2 And Not tempData.Head.todoke_group_cd = "" Then
                'コピーする時の処理
                '以前のデータに届け先グループコードがある場合
                '一旦空で設定
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = Nothing '届け先_郵便番号
                ' This branch runs only for a copy (argFlg 2) when yuso_kosu is 2 or more and
                ' tempData has a recipient group code. Every recipient field, the mail flags
                ' included, is left as Nothing, so the copy carries no recipient.
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = Nothing '届け先_住所1
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = Nothing '届け先_住所2
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = Nothing '届け先_住所3
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = Nothing '届け先_名称1
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = Nothing '届け先_名称2
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = Nothing '届け先_敬称区分
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = Nothing '届け先_顧客キー
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = Nothing '届け先_顧客TEL
                T070DpcPlnTrxData.Head.todoke_mail1_adr = Nothing '届け先_MAIL1ADR
                T070DpcPlnTrxData.Head.todoke_mail2_adr = Nothing '届け先_MAIL2ADR
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = Nothing '届け先_局留区分
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = Nothing '届け先_局留 郵便番号
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = Nothing '届け先_局留 支店名
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = Nothing '届け先_局留_住所
                T070DpcPlnTrxData.Head.shiwake_no = Nothing '届け先_仕分番号
                T070DpcPlnTrxData.Head.haiten_cd = Nothing '届け先_配転コード
                T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = Nothing '届け先_局留 メール区分
                T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = Nothing '届け先_配達メール区分
                T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = Nothing '届け先_再配達メール区分
            Else
                ' The zip text has mask underscores and hyphens removed, so 123-4567 becomes
                ' 1234567 and a partly typed 12_-____ becomes 12.
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = .txtTodoke_kokyaku_zip.Text.Replace("_", "").Replace("-", "") '届け先_郵便番号
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text '届け先_住所1
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text '届け先_住所2
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text '届け先_住所3
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text '届け先_名称1
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text '届け先_名称2
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue) '届け先_敬称区分
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text '届け先_顧客キー
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text '届け先_顧客TEL
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text '届け先_MAIL1ADR
                ' The checkbox becomes 1 when checked and 0 otherwise; IIf returns an Object,
                ' which DBHelper.GetString turns back into a string.
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked = True, "1", "0")) '届け先_局留区分
                ' The counter-hold zip, the counter-hold address, the sort number and haiten_cd
                ' come from panel properties rather than text boxes, so they hold whatever the
                ' panel last set.
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip '届け先_局留 郵便番号
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text '届け先_局留 支店名
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr '届け先_局留_住所
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no '届け先_仕分番号

                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd '届け先_配転コード

                ' Each mail flag is 0 when its first radio is checked and 1 otherwise, which
                ' includes neither being checked.
                If DirectCast(.rdoTodoke_kyokudomemail_kbn0, RadioButton).Checked = True Then
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "0" '届け先_局留 メール区分
                Else
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "1"
                End If

                If DirectCast(.rdoTodoke_haitatsumail_kbn0, RadioButton).Checked = True Then
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "0" '届け先_配達メール区分
                Else
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "1"
                End If

                If DirectCast(.rdoTodoke_saihaitatsumail_kbn0, RadioButton).Checked = True Then
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "0" '届け先_再配達メール区分
                Else
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "1"
                End If


            End If
        End With

        '■依頼主情報
        'ヘッダ部出力(H2でCopy)
        With Me.m_form.Ucl420107H02P01V01_Value_051
            ' The sender block has no copy exception and is read from the form for every argFlg
            ' value.
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked = True, "1", "0")) '依頼主_利用者と同一区分
            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = .txtGoirai_kokyaku_zip.Text.Replace("_", "").Replace("-", "") '依頼主_郵便番号
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text '依頼主_住所1
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text '依頼主_住所2
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text '依頼主_住所3
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text '依頼主_名称1
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text '依頼主_名称2
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue) '依頼主_敬称区分
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text '依頼主_顧客キー
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text '依頼主_顧客_TEL
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text '依頼主_MAIL1ADR
            If DirectCast(.rdoGoirai_todokemail_kbn0, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0" '依頼主_お届けメール区分
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
            ' The postcard flag is fixed at 0; no control is read for it.
            T070DpcPlnTrxData.Head.goirai_todokehagaki_kbn = "0"
        End With
        '■摘要
        'ヘッダ部出力(H2でCopy)
        With Me.m_form.Ucl420107H02P01V01_Value_061
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text '記事1_名称
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text '記事2_名称
        End With

        '■明細
        With Me.m_form.Ucl420107H02P01V01_Value_071
            'まず明細情報については１件で決まっているので明細１とタイトルにつける
            '関連するもの全てに０番つける

            Dim PrintDetailData As New T070DpcPlnTrxBDw
            ' The single detail row is numbered 0, while Head.meisai_no is set to 1 above.
            PrintDetailData.m_Detail.meisai_no = "0"

            '■商品情報
            With Me.m_form.Ucl420107H02P01V01_Value_071
                ' Product values go through DBHelper.GetString; tax_rate_kbn is also trimmed of
                ' surrounding spaces.
                PrintDetailData.m_Detail.shohin_cd = DBHelper.GetString(.shohin_cd) '商品_商品コード
                PrintDetailData.m_Detail.shohin_nm = DBHelper.GetString(.shohin_nm) '商品_商品名
                PrintDetailData.m_Detail.shohin_suryo = DBHelper.GetString(.shohin_suryo) '商品_数量
                PrintDetailData.m_Detail.shohin_jyuryo = DBHelper.GetString(.shohin_jyuryo) '商品_重量(g)
                PrintDetailData.m_Detail.shohin_tanka = DBHelper.GetString(.shohin_tanka) '商品_単価
                PrintDetailData.m_Detail.tax_rate_kbn = DBHelper.GetString(.tax_rate_kbn).Trim '非課税区分
                PrintDetailData.m_Detail.shohin_kingaku = DBHelper.GetString(.shohin_kingaku) '商品_金額
                '商品マスタに登録があればそちらを優先して採用 何もなかったら通常処理
                Dim dr As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(PrintDetailData.m_Detail.shohin_cd, Nothing)
                ' When the product master has a row for shohin_cd, all ten remarks come from that
                ' row and the panel's remarks are ignored. With no row found, the remarks shown on
                ' the panel are used. Example: a code present in the master with shohin_biko01 set
                ' stores the master value even if the panel shows different text.
                If Not dr Is Nothing Then
                    PrintDetailData.m_Detail.shohin_biko01 = dr("shohin_biko01").ToString() 'V1.15 商品_備考1
                    PrintDetailData.m_Detail.shohin_biko02 = dr("shohin_biko02").ToString() '商品_備考2
                    PrintDetailData.m_Detail.shohin_biko03 = dr("shohin_biko03").ToString() '商品_備考3
                    PrintDetailData.m_Detail.shohin_biko04 = dr("shohin_biko04").ToString() '商品_備考4
                    PrintDetailData.m_Detail.shohin_biko05 = dr("shohin_biko05").ToString() '商品_備考5
                    PrintDetailData.m_Detail.shohin_biko06 = dr("shohin_biko06").ToString() '商品_備考6
                    PrintDetailData.m_Detail.shohin_biko07 = dr("shohin_biko07").ToString() '商品_備考7
                    PrintDetailData.m_Detail.shohin_biko08 = dr("shohin_biko08").ToString() '商品_備考8
                    PrintDetailData.m_Detail.shohin_biko09 = dr("shohin_biko09").ToString() '商品_備考9
                    PrintDetailData.m_Detail.shohin_biko10 = dr("shohin_biko10").ToString() '商品_備考10
                Else
                    PrintDetailData.m_Detail.shohin_biko01 = DBHelper.GetString(.shohin_biko01) '商品_備考1 V1.15
                    PrintDetailData.m_Detail.shohin_biko02 = DBHelper.GetString(.shohin_biko02) '商品_備考2
                    PrintDetailData.m_Detail.shohin_biko03 = DBHelper.GetString(.shohin_biko03) '商品_備考3
                    PrintDetailData.m_Detail.shohin_biko04 = DBHelper.GetString(.shohin_biko04) '商品_備考4
                    PrintDetailData.m_Detail.shohin_biko05 = DBHelper.GetString(.shohin_biko05) '商品_備考5
                    PrintDetailData.m_Detail.shohin_biko06 = DBHelper.GetString(.shohin_biko06) '商品_備考6
                    PrintDetailData.m_Detail.shohin_biko07 = DBHelper.GetString(.shohin_biko07) '商品_備考7
                    PrintDetailData.m_Detail.shohin_biko08 = DBHelper.GetString(.shohin_biko08) '商品_備考8
                    PrintDetailData.m_Detail.shohin_biko09 = DBHelper.GetString(.shohin_biko09) '商品_備考9
                    PrintDetailData.m_Detail.shohin_biko10 = DBHelper.GetString(.shohin_biko10) '商品_備考10
                End If

            End With

            ' Exactly one entry is added, so Detail holds one row after every call.
            T070DpcPlnTrxData.Detail.Add(PrintDetailData)
        End With

        'その他文字リストにのらないデータを下記でだすこと
        With Me.m_form.Ucl420107H02P01V01_Value_071
            ' The handling checkboxes below each become 1 when checked and 0 otherwise.
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text '受注№
            'チェックリスト処理は上の方にだしている
            T070DpcPlnTrxData.Head.waremono_kbn = DBHelper.GetString(IIf(.chkWaremono_Kbn.Checked = True, "1", "0")) '割れ物区分
            T070DpcPlnTrxData.Head.namamono_kbn = DBHelper.GetString(IIf(.chkNamamono_Kbn.Checked = True, "1", "0")) '生もの区分
            T070DpcPlnTrxData.Head.binrui_kbn = DBHelper.GetString(IIf(.chkBinrui_Kbn.Checked = True, "1", "0")) '便類区分
            T070DpcPlnTrxData.Head.sakasama_ng_kbn = DBHelper.GetString(IIf(.chkSakasama_Ng_Kbn.Checked = True, "1", "0")) '逆さま厳禁区分
            T070DpcPlnTrxData.Head.shitadumi_ng_kbn = DBHelper.GetString(IIf(.chkShitadumi_Ng_Kbn.Checked = True, "1", "0")) '下積み厳禁区分
            'その他文字リストにのらないデータ
            'サイズ区分
            T070DpcPlnTrxData.Head.size_kbn = DBHelper.GetString(.cmbSize_kbn.SelectedValue)
            'V1.12 ADD START
            If DirectCast(.rdoHorei_sbt0, RadioButton).Checked = True Then
                ' The three regulation buttons map to 0, 1 and 2 in order; with none checked
                ' horei_sbt keeps its prior value, and if several were checked the last one wins.
                T070DpcPlnTrxData.Head.horei_sbt = "0" '法令適用種別
            End If
            If DirectCast(.rdoHorei_sbt1, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.horei_sbt = "1" '法令適用種別
            End If
            If DirectCast(.rdoHorei_sbt2, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.horei_sbt = "2" '法令適用種別
            End If
            'V1.12 ADD STOP
            'その他文字リスト以外のデータ
            T070DpcPlnTrxData.Head.over_25kg_kbn = "0"
            ' The over-25 kg flag and the total piece count are fixed at 0 and 1, matching the
            ' single detail row.
            T070DpcPlnTrxData.Head.sou_kosu = "1"
            ' The order date text is stored with its slashes removed, so only the digits remain.
            T070DpcPlnTrxData.Head.field_yobi07 = DBHelper.GetString(.txtOrder_ymd.Text).Replace("/", "") '発注日付
        End With

        '■配達要望情報
        'ヘッダ部出力(H2でCopy)
        With Me.m_form.Ucl420107H02P01V01_Value_081
            ' The delivery date also has its slashes removed; the time zone comes from the combo's
            ' SelectedValue.
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "") '配達指定年月日
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue) '配達指定時間帯区分
            ' The hold period is taken from the combo's displayed Text, not its SelectedValue.
            T070DpcPlnTrxData.Head.tomeoki_kikan = .cmbTomeoki_kikan.Text '留置期間
            ' There are three cases for the pickup place. When the checkbox is ticked,
            ' cvs_hanbetsu_cd becomes 6 and the three codes come from the combos. Otherwise, if
            ' m_cvs_hanbetsu_cd is not empty, all four values are copied from the stored members.
            ' In any other case the class is 0 with blank codes.
            If DirectCast(.chkShiteibasyo_Flg, CheckBox).Checked = True Then
                'V1.16 ADD start
                '窓口指定場所
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
                '窓口指定場所業者コード
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = DBHelper.GetString(.cmbShiteibasyo_kibou1.SelectedValue)
                '窓口指定場所コンビニコード
                T070DpcPlnTrxData.Head.cvs_cvs_cd = DBHelper.GetString(.cmbShiteibasyo_kibou2.SelectedValue)
                '窓口指定場所店舗コード
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = DBHelper.GetString(.cmbShiteibasyo_chime.SelectedValue)
                'V1.16 ADD stop
            ElseIf Me.m_cvs_hanbetsu_cd <> String.Empty Then
                '窓口指定場所
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = Me.m_cvs_hanbetsu_cd
                '窓口指定場所業者コード
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = Me.m_cvs_gyosya_cd
                '窓口指定場所コンビニコード
                T070DpcPlnTrxData.Head.cvs_cvs_cd = Me.m_cvs_cvs_cd
                '窓口指定場所店舗コード
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = Me.m_cvs_tenpo_cd

            Else
                ' No place is ticked and none is stored, so the class is 0 and the three codes are
                ' blank strings.
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
                '窓口指定場所業者コード
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = ""
                '窓口指定場所コンビニコード
                T070DpcPlnTrxData.Head.cvs_cvs_cd = ""
                '窓口指定場所店舗コード
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = ""
            End If
        End With
        '■料金
        'ヘッダ部出力(H2でCopy)
        With Me.m_form.Ucl420107H02P01V01_Value_091
            'Ucl420107H02P01V01_Value_09
            'ゆうパック割引区分
            If DirectCast(.rdoYupack_doitsuwari_kbn, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "1" 'ゆうパック様一律割引区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0" 'ゆうパック様複数割引区分
            End If
            If DirectCast(.rdoYupack_fukusuwari_kbn, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0" 'ゆうパック様一律割引区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "1" 'ゆうパック様複数割引区分
            End If
            ' The discount radios are checked in order, so rdoWari_kbn0 wins if several were
            ' checked. The results are 1/0 for the uniform discount, 0/1 for the multiple discount
            ' and 0/0 for none. With none checked, both flags keep their prior values.
            If DirectCast(.rdoWari_kbn0, RadioButton).Checked = True Then
                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0" 'ゆうパック様一律割引区分
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0" 'ゆうパック様複数割引区分
            End If
        End With
        '■2012/06/20
        '内謄データ分
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
        ' The fee amounts and both JIS codes are copied from the compareRow member, not read from
        ' the form, so the record gets whatever compareRow holds when GetData runs.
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

        ' This runs last because it reads the filled record; every field it depends on must
        ' already be set above.
        T070DpcPlnTrxData.Head.daibiki_matome_kbn = getDaibikiMatomeKbn(T070DpcPlnTrxData)

    End Sub

    ''' <summary>
    ''' Runs GetData with flag 1 on the class member tempData, written through ByRef, and returns
    ''' it. With flag 1 the recipient block is always read from the form, and template_no keeps its
    ''' earlier value if no template is selected.
    ''' </summary>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        '各データを取得
        Call GetData(tempData, 1)
        Return tempData
    End Function

End Class
