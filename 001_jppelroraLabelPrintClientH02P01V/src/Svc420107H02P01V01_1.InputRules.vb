Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Screen 1's input-rule members that the form (Frm420107H02P01V01_1.InitializeForm, .DeliveryDate) and this class's other pieces
''' (SetPageData, SetFormData, ClearContinuousView) call. They follow screen 3's members of the
''' same names (Svc420107H02P01V01_3.InputRules/.SecurityCheck/.PrintNoAndSave), on screen 1's panels: kind and security on
''' Value_021, product and legal kind on Value_071. Screen 1 has no count, collection-summary,
''' airport or leisure fields, so the rules for those are not here.
''' </summary>
Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

#Region "呼び出し時処理"
    ''' <summary>
    ''' 正誤印刷前処理
    ''' </summary>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Built fresh from the form and SystemContext, not from tempData.
        Dim ResultItems As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '帳票出力設定からセットされる値
        ResultItems.Head.yubin_sbt = "0" '郵便物区分
        ' Together with yubin_sbt above, these header fields do not depend on any control:
        ' input_kbn is fixed at "1", and the three identity fields are copied from SystemContext
        ' at the moment of the call.
        ResultItems.Head.input_kbn = "1" 'データ入力区分
        ResultItems.Head.com_member_id = SystemContext.ComMemberID '会員コード
        ResultItems.Head.com_pc_id = SystemContext.ComPcID '(共通)PC識別ID
        ResultItems.Head.login_user_id = SystemContext.LoginUserID 'ログインユーザID

        '引受関連セクションの値を設定
        With m_form.Ucl420107H02P01V01_Value_021
            ' Each payment radio is tested in its own If. With exactly one checked, the pair
            ' (motochaku_sbt, daibiki_sbt) comes out as ("0","0"), ("1","0") or ("0","1"). With
            ' none checked, both keep whatever the new T070DpcPlnTrxData holds.
            If .rdoMoto_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "0"
                ResultItems.Head.daibiki_sbt = "0" '代引き区分
            End If
            If .rdoChaku_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "1"
                ResultItems.Head.daibiki_sbt = "0" '代引き区分
            End If
            ' motochaku_sbt stays "0" on this path, so cash on delivery is told apart from arrival
            ' payment only by daibiki_sbt being "1".
            If .rdoDaibiki_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "0"                   '相手方相当区分
                ResultItems.Head.daibiki_sbt = "1"                     '代引き区分
            End If
            ' Security kind takes two values here. Only rdoKakitome_security_sbt0 gives "0"; any
            ' other state, including neither radio checked, is recorded as "2".
            If .rdoKakitome_security_sbt0.Checked = True Then
                ResultItems.Head.kakitome_security_sbt = "0" '書留セキュリティ区分
            Else
                ResultItems.Head.kakitome_security_sbt = "2" 'レターパック
            End If
        End With

        ' Value_051 is entered only to set a constant; none of its controls are read.
        With m_form.Ucl420107H02P01V01_Value_051
            '午礼Web出力データ作成時、送り状発行枚数は「未指定」としておく
            ResultItems.Head.goirai_todokehagaki_kbn = "0" '午礼Web送り状発行枚数
        End With

        ' horei_sbt falls back to "0" whenever neither rdoHorei_sbt1 nor rdoHorei_sbt2 is checked,
        ' so rdoHorei_sbt0 itself is never read.
        With m_form.Ucl420107H02P01V01_Value_071
            If .rdoHorei_sbt1.Checked = True Then
                ResultItems.Head.horei_sbt = "1"
            ElseIf .rdoHorei_sbt2.Checked = True Then
                ResultItems.Head.horei_sbt = "2"
            Else
                ResultItems.Head.horei_sbt = "0"
            End If
        End With

        ' The zone combo may have no selection, since SetPrintNoCheck clears it to index -1 in
        ' bulk-mail mode. The value stored is then whatever DBHelper.GetString returns for that
        ' SelectedValue.
        With m_form.Ucl420107H02P01V01_Value_081
            '配達指定・時間帯
            ResultItems.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)

            'CVS判別コード
            If .chkShiteibasyo_Flg.Checked Then
                ' Only two codes come from this checkbox: "6" when checked and "0" when not.
                ResultItems.Head.cvs_hanbetsu_cd = "6"
            Else
                ResultItems.Head.cvs_hanbetsu_cd = "0"
            End If
        End With

        ' The record is returned without being stored in tempData or any field, so each call
        ' builds an independent copy.
        Return ResultItems
    End Function
#End Region

#Region "紙面設定反映処理"
    ''' <summary>
    ''' 紙面設定反映処理
    ''' </summary>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        ' ans is read only in the Else branch, after MessageBox.Show has assigned it.
        Dim ans As DialogResult
        With m_form
            ' Master values are written without asking only when both fields are empty.
            If .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" AndAlso _
            .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "" Then
                ' Both text fields are written together on every path that writes, so the pair
                ' always comes from the same call's master values.
                .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
            Else
                ' If either field already has text, the user confirms with OK/Cancel. Cancel, or
                ' closing the box, leaves both fields untouched. OK overwrites both, including one
                ' that was empty, with the master values as passed, even if those are empty.
                ans = MessageBox.Show(MessageManger.GetMessage("I0742010216", New String() {}), _
                                                 "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If ans = DialogResult.OK Then
                    .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                    .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
                End If
            End If
        End With

    End Sub
#End Region

#Region "種別項目のチェック処理"
    ''' <summary>
    ''' The parcel-number step both enables and disables. The COD block after it sets both amount
    ''' boxes either way, and every block after that only disables. The final state therefore
    ''' depends on this order, e.g. a later member-flag "0" check always wins over the count step
    ''' enabling sealed mail indirectly.
    ''' </summary>
    Private Sub SetSbtEnable(ByVal yuso_kosu_eda_no As Integer)
        With m_form.Ucl420107H02P01V01_Value_021
            ' Below 1 (0 from ClearContinuousView) enables payment and handling like 1, leaving
            ' the weight panel as it is.
            If yuso_kosu_eda_no < 1 Then
                .rdoChaku_sbt.Enabled = True     '着払
                .rdoDaibiki_sbt.Enabled = True   '代引き
                .rdoMoto_sbt.Enabled = True      'コレクト
                .rdoKakitome_security_sbt0.Enabled = True    '普通取扱
                .rdoKakitome_security_sbt2.Enabled = True    'レターパック
                .cmbPrint_no.Enabled = True 'とりまとめ印字項目
            Else
                ' Parcels after the first lock payment, handling, print number and weight; the
                ' first parcel unlocks them.
                If yuso_kosu_eda_no > 1 Then
                    .rdoChaku_sbt.Enabled = False       '着払
                    .rdoDaibiki_sbt.Enabled = False     '代引き
                    .rdoMoto_sbt.Enabled = False        'コレクト
                    .rdoKakitome_security_sbt0.Enabled = False    '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = False    'レターパック
                    .cmbPrint_no.Enabled = False     'とりまとめ印字項目
                    .PnlJyuryo_sbt.Enabled = False          '重量超過制限区分
                    .lbl_Jyuryo_sbt.Enabled = False         '重量超過制限区分
                Else
                    .PnlJyuryo_sbt.Enabled = True          '重量超過制限区分
                    .lbl_Jyuryo_sbt.Enabled = True         '重量超過制限区分
                    .rdoChaku_sbt.Enabled = True           '着払
                    .rdoDaibiki_sbt.Enabled = True         '代引き
                    .rdoMoto_sbt.Enabled = True            'コレクト
                    .rdoKakitome_security_sbt0.Enabled = True         '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = True         'レターパック
                    .cmbPrint_no.Enabled = True      'とりまとめ印字項目
                End If
            End If

            ' The COD amount boxes follow the radio's Checked state alone, not the parcel number.
            ' This differs from MotochakuCheck, which also requires the tempData count to be 1 or
            ' less. The COD button and labels on Value_031 are not touched here.
            If .rdoDaibiki_sbt.Checked = True Then
                '代引き区分がONの場合
                m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True
            Else
                '代引き区分がOFFの場合
                m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
            End If

            ' Nothing in this method re-enables rdoHorei_sbt2 when letter pack is not checked. A
            ' sealed-mail radio disabled here stays disabled until JyuryoCheck, SecurityCheck or
            ' SetPrintNoCheck turns it on.
            If .rdoKakitome_security_sbt2.Checked = True Then
                'レターパックの場合、封緘郵便は選択できない
                m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
            End If

            ' These run after the count-based enabling and only ever disable.
            If m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked = True Then
                .rdoKakitome_security_sbt0.Enabled = False          '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False          'レターパック
                .lblKakitome_security_sbt.Enabled = False           '取扱種別
            End If

            ' Unlimited weight locks both the handling radios and every legal-kind radio,
            ' overriding anything the count step enabled above. Unlike JyuryoCheck, it does not
            ' change which radio is checked.
            If .rdo_Jyuryo_sbt1.Checked = True Then

                .rdoKakitome_security_sbt0.Enabled = False          '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False          'レターパック
                .lblKakitome_security_sbt.Enabled = False           '取扱種別

                With m_form.Ucl420107H02P01V01_Value_071
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                    .lblHorei_sbt.Enabled = False
                End With

            End If

            ' The member flag FrzUtlPbyFlg "0" is checked last, so sealed mail stays disabled for
            ' that member whatever the earlier blocks did. HoreiCheck, SecurityCheck and
            ' SetPrintNoCheck apply the same check.
            If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
            End If
        End With
    End Sub
#End Region

#Region "代引き区分の場合 代引き項目が使用する"
    ''' <summary>
    ''' The COD panel (Value_031) and the discount panel (Value_091) are re-evaluated in two
    ''' independent blocks. The discount state depends only on rdoChaku_sbt, not on the COD outcome.
    ''' </summary>
    Public Sub MotochakuCheck()
        Dim cvs_hanbetsu_cd As String
        With m_form.Ucl420107H02P01V01_Value_031
            ' The parcel count is read from tempData. Cash-on-delivery entry opens only when the
            ' radio is checked and that count is 1 or less.
            If (m_form.Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.Checked = True) AndAlso _
                (DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1) Then
                '代引き区分がONの場合
                .txtDaibiki_shinadai_kingaku.Enabled = True

                '内消費税課税区分(ヘッダ)
                If .ChkTaxKbn() = "1" Then
                    ' ChkTaxKbn "1" opens the tax box and keeps its text. Any other result locks
                    ' the box and overwrites it with "0", discarding a typed tax amount.
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    '消費税が非対象の場合、消費税額はクリアする
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If
                ' The button and all eight labels are enabled together with the amount boxes, so
                ' the whole COD group becomes active at once.
                .btnDaibiki.Enabled = True
                .lblDaibiki_shinadai_kingaku.Enabled = True
                .lblDaibiki_shinashohizei_kingaku.Enabled = True
                .lblDaibiki_shinainshizei_kingaku2.Enabled = True               '(内)
                .lblDaibiki_shinainshizei_kingaku.Enabled = True    '消費税
                .lblDaibiki_shinasokin_kingaku2.Enabled = True                  '(内)
                .lblDaibiki_shinasokin_kingaku.Enabled = True       '送金額
                .lblDaibiki_shinasokin_amn2.Enabled = True                      '(内)
                .lblDaibiki_shinasokin_amn.Enabled = True           '銀行・支店
            Else

                ' This branch runs both when the COD radio is off and when it is on but the
                ' tempData count is above 1. For example, a count of 2 with COD checked still
                ' locks the boxes.
                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
                ' The code comes from tempData, not from the checkbox GetDataForPrintNo reads, and
                ' is trimmed before comparing. Only "1" keeps the existing amounts; any other code
                ' zeroes both boxes.
                cvs_hanbetsu_cd = DBHelper.GetString(tempData.Head.cvs_hanbetsu_cd).Trim
                '支局登録されていない時は、金額をクリアする
                If Not cvs_hanbetsu_cd = "1" Then
                    .txtDaibiki_shinadai_kingaku.Text = "0"
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If
                '代引き区分がOFFの場合
                .btnDaibiki.Enabled = False
                .lblDaibiki_shinadai_kingaku.Enabled = False      '代引き金額 [Label]
                .lblDaibiki_shinashohizei_kingaku.Enabled = False '内消費税課税額 [Label]
                .lblDaibiki_shinainshizei_kingaku2.Enabled = False     '(内)
                .lblDaibiki_shinainshizei_kingaku.Enabled = False    '消費税
                .lblDaibiki_shinasokin_kingaku2.Enabled = False     '(内)
                .lblDaibiki_shinasokin_kingaku.Enabled = False    '送金額
                .lblDaibiki_shinasokin_amn2.Enabled = False     '(内)
                .lblDaibiki_shinasokin_amn.Enabled = False      '銀行・支店

                ' ClearView on Value_031 is called only in this locked branch, after the amounts
                ' have been decided; the open branch never calls it.
                .ClearView()

            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_021
            ' Cash on arrival locks the discount options; any other payment type unlocks them.
            If .rdoChaku_sbt.Checked = True Then
                m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = False
            Else
                m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = True
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = True
            End If
        End With

    End Sub
#End Region

#Region "重量項目が変更すると、その他項目の設定変更するの処理"
    ''' <summary>
    ''' Unlike SetSbtEnable and CheckRadioButton, the unlimited branch also changes which radios are
    ''' checked, so calling this can replace a user's handling or legal-kind selection.
    ''' </summary>
    Public Sub JyuryoCheck()

        ' With unlimited weight, both selections are forced to their first option and locked.
        If m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.Checked = True Then
            '重量制限超過時 無制限がON場合

            With m_form.Ucl420107H02P01V01_Value_021
                '取扱
                .rdoKakitome_security_sbt0.Checked = True
                ' The check is set before the lock, so the handling group ends on
                ' rdoKakitome_security_sbt0 even if letter pack had been chosen.
                .rdoKakitome_security_sbt0.Enabled = False '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False 'レターパック
                .lblKakitome_security_sbt.Enabled = False
            End With

            With m_form.Ucl420107H02P01V01_Value_071
                ' Legal kind is likewise forced to rdoHorei_sbt0, which GetDataForPrintNo reports
                ' as horei_sbt "0".
                .rdoHorei_sbt0.Checked = True 'レターパック
                .rdoHorei_sbt0.Enabled = False 'レターパック
                .rdoHorei_sbt1.Enabled = False 'パック
                .rdoHorei_sbt2.Enabled = False '封緘郵便
                .lblHorei_sbt.Enabled = False '法令種別
            End With
        Else
            '重量制限超過時　有制限の場合
            With m_form.Ucl420107H02P01V01_Value_021
                '取扱
                .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                ' In the limited branch nothing is re-checked; only the Enabled flags are
                ' restored, so the user's earlier choices stand.
                .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                .lblKakitome_security_sbt.Enabled = True
            End With

            With m_form.Ucl420107H02P01V01_Value_071
                '法令種別
                .lblHorei_sbt.Enabled = True
                '帳票出力設定
                .rdoHorei_sbt0.Enabled = True 'レターパック
                .rdoHorei_sbt1.Enabled = True 'パック
                ' Sealed mail is enabled only when the member flag is not "0". This is the same
                ' gate that SetSbtEnable and HoreiCheck apply by disabling afterwards.
                .rdoHorei_sbt2.Enabled = (SystemContext.MemberDic.FrzUtlPbyFlg <> "0") '封緘郵便
            End With

            ' With letter pack handling, sealed mail ends up disabled either way.
            If m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked = True Then
                'レターパック場合、封緘郵便は使用できない
                m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False '封緘郵便
            End If
        End If
    End Sub
#End Region

#Region "法令種別はパックの項目が変更すると、その他項目の設定変更するの処理"
    ''' <summary>
    ''' Pack and sealed mail lock the weight group. Legal kind 0 lets each of the handling and
    ''' weight groups reopen only according to the other group's current choice. After that, the
    ''' member flag and the summary print-number lookup can only disable.
    ''' </summary>
    Public Sub HoreiCheck()
        Dim print_no_cd As String
        With m_form.Ucl420107H02P01V01_Value_021
            If m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Checked = True Then
                '法令種別 パック
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
                .lbl_Jyuryo_sbt.Enabled = False '重量制限超過時
                .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                .lblKakitome_security_sbt.Enabled = True '取扱種別
            ElseIf m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked = True Then
                '封緘郵便
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
                .lbl_Jyuryo_sbt.Enabled = False '重量制限超過時
                .rdoKakitome_security_sbt0.Enabled = False '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False 'レターパック
                .lblKakitome_security_sbt.Enabled = False '取扱種別
            Else
                '普通取扱の場合
                If .rdoKakitome_security_sbt0.Checked = True Then
                    ' Ordinary handling reopens the weight group, and the next If lets limited
                    ' weight reopen handling. When neither condition holds, e.g. letter pack with
                    ' unlimited weight, both groups keep their current Enabled state.
                    .rdo_Jyuryo_sbt0.Enabled = True '有制限
                    .rdo_Jyuryo_sbt1.Enabled = True '無制限
                    .lbl_Jyuryo_sbt.Enabled = True '重量制限超過時
                End If
                If .rdo_Jyuryo_sbt0.Checked = True Then
                    .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                    .lblKakitome_security_sbt.Enabled = True '取扱種別
                End If
            End If
        End With

        If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
            m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False '封緘郵便
        End If

        ' A summary print number (its part before the first "#" listed in CONSTANT01) overrides
        ' the category-based result above.
        print_no_cd = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim
        ' An empty selection skips the Select lookup entirely. On a match, the weight and
        ' legal-kind radios are disabled, but unlike SetPrintNoCheck their labels stay enabled and
        ' no selection is changed.
        If Not print_no_cd.Equals(String.Empty) AndAlso _
           m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & print_no_cd.Split("#"c)(0) & "'").Length > 0 Then
            With m_form.Ucl420107H02P01V01_Value_021
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
            End With
            With m_form.Ucl420107H02P01V01_Value_071
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
            End With
        End If

    End Sub
#End Region

#Region "メール項目が活性化する処理"
    ''' <summary>
    ''' メール項目が活性化する処理
    ''' </summary>
    Public Sub SetMailEnable()
        Dim UsrLinMst As DataRow

        ' FindByPrimaryKey is called with no arguments, so which row comes back is decided inside
        ' T070UsrLinMst; SetPrintNoCheck repeats the same lookup.
        UsrLinMst = T070UsrLinMst.FindByPrimaryKey()

        ' Without a link master row, none of the mail options change. A flag "0" disables an
        ' option and forces "not used"; any other value re-enables it.
        If UsrLinMst IsNot Nothing Then
            ' Each mail option follows one column of the same row. Three columns drive the
            ' Value_041 radios, and haitatsukanryo_mail_kbn drives Value_051 below.
            With m_form.Ucl420107H02P01V01_Value_041
                If DBHelper.GetString(UsrLinMst.Item("kyokudome_mail_kbn")) = "0" Then
                    .lblTodoke_kyokudomemail_kbn.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = False
                    ' In the disabled case, radio 0 is checked after locking, so the stored choice
                    ' is reset even though the user can no longer change it. The enabled case
                    ' keeps whatever was checked.
                    .rdoTodoke_kyokudomemail_kbn0.Checked = True
                Else
                    ' These Else branches re-enable without regard to the bulk-mail mode or the
                    ' hold-mail choice that SetPrintNoCheck applies. SetPrintNoCheck's locks
                    ' therefore hold only if it runs after this method.
                    .lblTodoke_kyokudomemail_kbn.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = True
                End If
                If DBHelper.GetString(UsrLinMst.Item("haitatsumail_kbn")) = "0" Then
                    .lblTodoke_haitatsumail_kbn.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_haitatsumail_kbn.Enabled = True
                    .rdoTodoke_haitatsumail_kbn0.Enabled = True
                    .rdoTodoke_haitatsumail_kbn1.Enabled = True
                End If
                If DBHelper.GetString(UsrLinMst.Item("saihaitatsumail_kbn")) = "0" Then
                    .lblTodoke_saihaitatsumail_kbn.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_saihaitatsumail_kbn.Enabled = True
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                End If
            End With

            With m_form.Ucl420107H02P01V01_Value_051
                ' The completion-mail flag comes from the same row but governs the Value_051
                ' panel, so both panels are updated from one lookup.
                If DBHelper.GetString(UsrLinMst.Item("haitatsukanryo_mail_kbn")) = "0" Then
                    .lblGoirai_todokemail_kbn.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Enabled = False
                    .rdoGoirai_todokemail_kbn1.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Checked = True
                Else
                    .lblGoirai_todokemail_kbn.Enabled = True
                    .rdoGoirai_todokemail_kbn0.Enabled = True
                    .rdoGoirai_todokemail_kbn1.Enabled = True
                End If
            End With
        End If
    End Sub
#End Region

#Region "機密性のチェック処理"
    ''' <summary>
    ''' 機密性2・3のチェックイベント
    ''' </summary>
    Public Sub SecurityCheck()

        ' Level 0 locks the insurance amount and may open the weight options; any other level
        ' does the reverse.
        With m_form.Ucl420107H02P01V01_Value_021

            ' Only rdoKakitome_security_sbt0 is tested, so every other state, letter pack or no
            ' radio checked, takes the Else path.
            If (.rdoKakitome_security_sbt0.Checked) Then

                .lblSongaiyosyo_amn.Enabled = False
                .txtSongaiyosyo_amn.Enabled = False
                ' Sealed mail is first enabled unconditionally, and the member-flag check below
                ' may take it back. The two steps must stay in this order.
                Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = True

                ' The weight options open only with level 0 and legal kind 0.
                If (Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Checked) Then
                    .rdo_Jyuryo_sbt0.Enabled = True
                    .rdo_Jyuryo_sbt1.Enabled = True
                    .lbl_Jyuryo_sbt.Enabled = True
                Else
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .lbl_Jyuryo_sbt.Enabled = False
                End If

                If (SystemContext.MemberDic.FrzUtlPbyFlg = "0") Then
                    Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
                End If

                ' Level 0 empties the insurance amount, so moving to another level and back
                ' discards what was typed.
                .txtSongaiyosyo_amn.Text = ""

            Else

                .lblSongaiyosyo_amn.Enabled = True
                .txtSongaiyosyo_amn.Enabled = True

                ' The Else path never re-enables sealed mail or the weight group, and it leaves
                ' the insurance amount text as it is.
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .lbl_Jyuryo_sbt.Enabled = False

                Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' CheckRadioButtonイベント
    ''' </summary>
    Public Sub CheckRadioButton()

        ' JyuryoCheck runs for unlimited weight with letter pack, or for legal kind 1 or 2. For
        ' example, with unlimited weight and letter pack, JyuryoCheck checks ordinary handling and
        ' legal kind 0, and the unlimited-weight blocks below then lock both groups again.
        If (Me.m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.Checked AndAlso _
            Me.m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked) OrElse _
           (Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Checked OrElse _
            Me.m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked) Then
            ' Runs first so the disabling below wins over any state JyuryoCheck sets.
            JyuryoCheck()
        End If

        ' Apart from JyuryoCheck, each block below only disables.
        With m_form.Ucl420107H02P01V01_Value_021
            ' Letter pack, or either non-zero legal kind, locks the weight group without changing
            ' its selection.
            If .rdoKakitome_security_sbt2.Checked OrElse _
               m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Checked OrElse _
               m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked Then
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .lbl_Jyuryo_sbt.Enabled = False
            End If
            ' Letter pack also rules out sealed mail, the same rule SetSbtEnable and JyuryoCheck
            ' apply.
            If .rdoKakitome_security_sbt2.Checked Then
                m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
            End If
            ' Legal kind 2 or weight option 1 lock the security group.
            If m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Checked OrElse .rdo_Jyuryo_sbt1.Checked Then
                .lblKakitome_security_sbt.Enabled = False
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
            End If
            ' Weight option 1 also locks the legal kind group.
            If .rdo_Jyuryo_sbt1.Checked Then
                With m_form.Ucl420107H02P01V01_Value_071
                    .lblHorei_sbt.Enabled = False
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With
            End If
        End With

        ' A bulk-mail print number (part before the first "#" in CONSTANT01) overrides anything
        ' enabled above.
        Dim ketsugoSelectValue As String = DBHelper.GetString(Me.m_form.Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim()
        ' This is the same lookup as in HoreiCheck and SetPrintNoCheck, so all three treat the
        ' same print numbers as bulk mail.
        If Not ketsugoSelectValue.Equals(String.Empty) AndAlso _
           Me.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & ketsugoSelectValue.Split("#"c)(0) & "'").Length > 0 Then
            With Me.m_form.Ucl420107H02P01V01_Value_021
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
            With Me.m_form.Ucl420107H02P01V01_Value_071
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
            End With
        End If

    End Sub
#End Region

#Region "印字対象選択時の制御"
    ''' <summary>
    ''' 印字対象選択時のイベント
    ''' </summary>
    Public Sub SetPrintNoCheck()
        ' The parameterless overload passes False, so the enable/disable rules run only when the
        ' bulk-mail mode differs from the stored m_YuMailMatomeMode.
        SetPrintNoCheck(False)
    End Sub

    ''' <summary>
    ''' 印字対象選択時のコントロール活性制御
    ''' </summary>
    ''' <param name="argFlg">True: apply the rules even when the bulk-mail mode has not changed</param>
    Public Sub SetPrintNoCheck(ByVal argFlg As Boolean)
        ' The selected print number is trimmed before use, so surrounding spaces do not affect the
        ' lookup.
        Dim print_no As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_021.cmbPrint_no.SelectedValue).Trim
        ' This stays False unless the print number (part before the first "#") is listed in
        ' m_YuMailMatomePrintNo.
        Dim YuMailMatomeMode As Boolean = False
        If Not print_no.Equals(String.Empty) Then
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & print_no.Split("#"c)(0) & "'").Length > 0 Then
                YuMailMatomeMode = True
            End If
        End If

        ' Kbn "2" is the lump-sum case: the COD remittance amount is hidden and zeroed. Otherwise
        ' only motochaku "0" with daibiki "1" shows it, recalculated from the current amounts.
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = m_form.GetFormData
        ' data is read once from m_form.GetFormData, so this check reflects the form's current
        ' state rather than tempData. It runs on every call, whatever argFlg and the mode are.
        With m_form.Ucl420107H02P01V01_Value_031
            If getDaibikiMatomeKbn(data) <> "2" AndAlso data.Head.motochaku_sbt = "0" And data.Head.daibiki_sbt = "1" Then
                .lblDaibiki_shinasokin_amn.Visible = True
                .lblDaibiki_shinasokin_amn2.Visible = True
                ' The amount goes in as GetInt of the box's Value and the tax as GetDecimal of its
                ' Text, together with daibiki_sokin_kbn from the same form data.
                .CalculateShinainshizei_kingaku(DBHelper.GetInt(.txtDaibiki_shinadai_kingaku.Value), DBHelper.GetDecimal(.txtDaibiki_shinashohizei_kingaku.Text), data.Head.daibiki_sokin_kbn)
            Else
                .lblDaibiki_shinasokin_amn.Visible = False
                .lblDaibiki_shinasokin_amn2.Visible = False
                ' Hiding the labels also zeroes their text and daibiki_shinasokin_amn, so no
                ' remittance amount is carried while they are hidden.
                .lblDaibiki_shinasokin_amn.Text = "0"
                .daibiki_shinasokin_amn = 0
            End If
        End With

        ' The rules below run when the bulk-mail mode changes, or always when argFlg is True.
        If Not (YuMailMatomeMode = m_YuMailMatomeMode) Or argFlg Then
            If YuMailMatomeMode Then
                ' Bulk mail: each option is forced to its first choice and locked.
                With m_form.Ucl420107H02P01V01_Value_021
                    .rdo_Jyuryo_sbt0.Checked = True
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .lbl_Jyuryo_sbt.Enabled = False
                End With
                With m_form.Ucl420107H02P01V01_Value_041
                    .lblTodoke_haitatsumail_kbn.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Checked = True
                    .lblTodoke_saihaitatsumail_kbn.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Checked = True
                    ' The new mode is handed to Value_041 here unconditionally. In the other
                    ' branch this happens only when the link-master row exists.
                    .YuMailMatomeMode = YuMailMatomeMode
                End With
                With m_form.Ucl420107H02P01V01_Value_071
                    .lblTyuuijikou.Enabled = False
                    .chkWaremono_Kbn.Enabled = False
                    .chkNamamono_Kbn.Enabled = False
                    .chkBinrui_Kbn.Enabled = False
                    .chkSakasama_Ng_Kbn.Enabled = False
                    .chkShitadumi_Ng_Kbn.Enabled = False
                    .cmbSize_kbn.Enabled = False
                    .lblSize_kbn.Enabled = False
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                    .lblHorei_sbt.Enabled = False
                    .chkWaremono_Kbn.Checked = False
                    .chkNamamono_Kbn.Checked = False
                    .chkBinrui_Kbn.Checked = False
                    .chkSakasama_Ng_Kbn.Checked = False
                    .chkShitadumi_Ng_Kbn.Checked = False
                    .cmbSize_kbn.SelectedIndex = 0
                    .rdoHorei_sbt0.Checked = True
                End With
                With m_form.Ucl420107H02P01V01_Value_081
                    .lblHaitatsushitei_ymd.Enabled = False
                    .txtHaitatsushitei_ymd.Enabled = False
                    .btnHaitatsushitei_ymd.Enabled = False
                    .lblTomeoki_kikan.Enabled = False
                    .cmbTomeoki_kikan.Enabled = False
                    .Label6.Enabled = False
                    .lblHaitatsushitei_zon_kbn.Enabled = False
                    .cmbHaitatsushitei_zon_kbn.Enabled = False
                    .LabelEx1.Enabled = False
                    ' LabelEx2 is hidden rather than disabled, and the other branch makes it
                    ' visible again.
                    .LabelEx2.Visible = False
                    .txtHaitatsushitei_ymd.Text = String.Empty
                    .cmbTomeoki_kikan.SelectedIndex = 0
                    ' The zone is cleared to index -1 rather than 0, so no zone is selected;
                    ' GetDataForPrintNo then reads that empty selection.
                    .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                End With
                With m_form.Ucl420107H02P01V01_Value_091
                    .lblWari_kbn.Enabled = False
                    .rdoWari_kbn0.Enabled = False
                    .rdoYupack_doitsuwari_kbn.Enabled = False
                    .rdoYupack_fukusuwari_kbn.Enabled = False
                    .rdoWari_kbn0.Checked = True
                End With
            Else
                ' Otherwise the options are enabled again, each under its own rule.
                If m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked AndAlso m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Checked Then
                    ' The weight group reopens only with ordinary handling and legal kind 0, the
                    ' same rule SecurityCheck uses. Otherwise it keeps its current state, e.g.
                    ' after leaving bulk mail with letter pack checked it stays locked.
                    With m_form.Ucl420107H02P01V01_Value_021
                        .rdo_Jyuryo_sbt0.Enabled = True
                        .rdo_Jyuryo_sbt1.Enabled = True
                        .lbl_Jyuryo_sbt.Enabled = True
                    End With
                End If

                ' A user flag "0", or a checked hold-at-post-office mail option, locks the delivery
                ' and redelivery mails to "not used".
                Dim drUsrLinMst As DataRow = T070UsrLinMst.FindByPrimaryKey()
                ' Without a link-master row, the delivery and redelivery mail options keep their
                ' current state (locked, if the previous mode was bulk mail), and Value_041 is not
                ' given the new mode.
                If drUsrLinMst IsNot Nothing Then
                    With m_form.Ucl420107H02P01V01_Value_041
                        If DBHelper.GetString(drUsrLinMst.Item("haitatsumail_kbn")) = "0" OrElse .rdoTodoke_kyokudomemail_kbn1.Checked Then
                            .lblTodoke_haitatsumail_kbn.Enabled = False
                            .rdoTodoke_haitatsumail_kbn0.Enabled = False
                            .rdoTodoke_haitatsumail_kbn1.Enabled = False
                            .rdoTodoke_haitatsumail_kbn0.Checked = True
                        Else
                            .lblTodoke_haitatsumail_kbn.Enabled = True
                            .rdoTodoke_haitatsumail_kbn0.Enabled = True
                            .rdoTodoke_haitatsumail_kbn1.Enabled = True
                        End If
                        If DBHelper.GetString(drUsrLinMst.Item("saihaitatsumail_kbn")) = "0" OrElse .rdoTodoke_kyokudomemail_kbn1.Checked Then
                            .lblTodoke_saihaitatsumail_kbn.Enabled = False
                            .rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                            .rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                            .rdoTodoke_saihaitatsumail_kbn0.Checked = True
                        Else
                            .lblTodoke_saihaitatsumail_kbn.Enabled = True
                            .rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                            .rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                        End If
                        .YuMailMatomeMode = YuMailMatomeMode
                    End With
                End If

                With m_form.Ucl420107H02P01V01_Value_071
                    .lblTyuuijikou.Enabled = True
                    .chkWaremono_Kbn.Enabled = True
                    .chkNamamono_Kbn.Enabled = True
                    .chkBinrui_Kbn.Enabled = True
                    .chkSakasama_Ng_Kbn.Enabled = True
                    .chkShitadumi_Ng_Kbn.Enabled = True
                    .cmbSize_kbn.Enabled = True
                    .lblSize_kbn.Enabled = True
                    If m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt1.Checked Then
                        ' While unlimited weight is chosen none of the legal kinds can be picked.
                        .rdoHorei_sbt0.Enabled = False
                        .rdoHorei_sbt1.Enabled = False
                        .rdoHorei_sbt2.Enabled = False
                    Else
                        .rdoHorei_sbt0.Enabled = True
                        .rdoHorei_sbt1.Enabled = True
                        ' Letter pack handling rules out sealed mail.
                        .rdoHorei_sbt2.Enabled = Not m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked
                    End If
                    ' The member flag is applied after the letter-pack rule, so either one alone
                    ' keeps sealed mail disabled.
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                        .rdoHorei_sbt2.Enabled = False
                    End If
                    .lblHorei_sbt.Enabled = True
                    ' The size list follows the legal-kind radio's Value: kind 1 gives
                    ' YUBIAN_KANYI, kind 2 gives YUPACK_SYOSEI, anything else gives YUPACK_KANYI.
                    ' The bulk-mail branch instead just selects index 0.
                    If .rdoHorei_sbt1.Value = True Then
                        .setSize(YUBIAN_KANYI)
                    ElseIf .rdoHorei_sbt2.Value = True Then
                        .setSize(YUPACK_SYOSEI)
                    Else
                        .setSize(YUPACK_KANYI)
                    End If
                End With

                ' The delivery date, hold period and zone controls are re-enabled but not
                ' refilled, so the values cleared in bulk mail stay empty.
                With m_form.Ucl420107H02P01V01_Value_081
                    .lblHaitatsushitei_ymd.Enabled = True
                    .txtHaitatsushitei_ymd.Enabled = True
                    .btnHaitatsushitei_ymd.Enabled = True
                    .lblTomeoki_kikan.Enabled = True
                    .cmbTomeoki_kikan.Enabled = True
                    .Label6.Enabled = True
                    .lblHaitatsushitei_zon_kbn.Enabled = True
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                    .LabelEx1.Enabled = True
                    .LabelEx2.Visible = True
                End With

                ' Cash on arrival keeps the discount options locked.
                With m_form.Ucl420107H02P01V01_Value_091
                    Dim wariEnabled As Boolean = Not m_form.Ucl420107H02P01V01_Value_021.rdoChaku_sbt.Checked
                    .lblWari_kbn.Enabled = wariEnabled
                    .rdoWari_kbn0.Enabled = wariEnabled
                    .rdoYupack_doitsuwari_kbn.Enabled = wariEnabled
                    .rdoYupack_fukusuwari_kbn.Enabled = wariEnabled
                End With
            End If
            ' The stored mode is updated only inside this If, at its end, so the next call
            ' compares against the mode last applied. For example, two calls with the same
            ' bulk-mail number apply the locks once, unless argFlg is True.
            m_YuMailMatomeMode = YuMailMatomeMode
        End If
    End Sub
#End Region

End Class
