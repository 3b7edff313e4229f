' Part of a service class that reads the input form into a print header record, copies article
' text into the form, and turns controls on or off as the user's choices change. The methods share
' three things: the form in m_form, the record in tempData, and the table m_YuMailMatomePrintNo.
' SetSbtEnable, MotochakuCheck, JyuryoCheck and HoreiCheck all set Enabled on overlapping radio
' buttons, so the method called last decides those controls' state. MotochakuCheck reads
' yuso_kosu_eda_no and cvs_hanbetsu_cd from tempData, the same field GetTemplateData returns, so
' tempData must hold a record before MotochakuCheck runs.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.ValueObject
Imports jp.pelrora.LabelPrintClient.Z01I01V01.DataControl
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports Byd.Connection.DBHelper

Partial Class Svc420107H02P01V01_3
    Inherits ServiceBase

#Region "呼び出し時処理"
    ''' <summary>
    ''' テンプレートからの取得
    ''' </summary>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetData is passed the shared tempData field and the number 1, and whatever the field
        ' holds afterwards is returned; MotochakuCheck later reads this same field.
        GetData(tempData, 1)
        Return tempData
    End Function

    ''' <summary>
    ''' 正誤印刷前処理
    ''' </summary>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Builds a fresh record rather than starting from tempData, so only the fields assigned
        ' below carry values and every other field keeps the default of a new T070DpcPlnTrxData.
        Dim ResultItems As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '帳票出力設定からセットされる値
        ResultItems.Head.yubin_sbt = "0" '郵便物区分
        ResultItems.Head.input_kbn = "3" 'データ入力区分
        ' The member, PC and login IDs are read from SystemContext at call time, so the record
        ' reflects the session that is current when printing starts.
        ResultItems.Head.com_member_id = SystemContext.ComMemberID '会員コード
        ResultItems.Head.com_pc_id = SystemContext.ComPcID '(共通)PC識別ID
        ResultItems.Head.login_user_id = SystemContext.LoginUserID 'ログインユーザID

        '引受関連セクションの値を設定
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The three payment radio buttons map onto two fields: the first gives motochaku_sbt
            ' 0, the second gives 1, and the third keeps 0 but sets daibiki_sbt to 1. These are
            ' separate Ifs, so if none is checked both fields stay unassigned, and if more than
            ' one were checked the later If would win.
            If .rdoMoto_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "0"
                ResultItems.Head.daibiki_sbt = "0" '代引き区分
            End If
            If .rdoChaku_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "1"
                ResultItems.Head.daibiki_sbt = "0" '代引き区分
            End If
            If .rdoDaibiki_sbt.Checked = True Then
                ResultItems.Head.motochaku_sbt = "0"                   '相手方相当区分
                ResultItems.Head.daibiki_sbt = "1"                     '代引き区分
            End If
            ' Any state other than the first handling button being checked, including neither
            ' being checked, stores 2.
            If .rdoKakitome_security_sbt0.Checked = True Then
                ResultItems.Head.kakitome_security_sbt = "0" '書留セキュリティ区分
            Else
                ResultItems.Head.kakitome_security_sbt = "2" 'レターパック
            End If
        End With

        ' The issue-count code is fixed at 0 whatever the control shows; nothing is read from this
        ' user control.
        With m_form.Ucl420107H02P01V01_Value_051
            '午礼Web出力データ作成時、送り状発行枚数は「未指定」としておく
            ResultItems.Head.goirai_todokehagaki_kbn = "0" '午礼Web送り状発行枚数
        End With

        With m_form.Ucl420107H02P01V01_Value_07_021
            ' The horei code is 1 or 2 for the second or third button and 0 otherwise, so an
            ' unchecked group also yields 0.
            If .rdoHorei_sbt1.Checked = True Then
                ResultItems.Head.horei_sbt = "1"
            ElseIf .rdoHorei_sbt2.Checked = True Then
                ResultItems.Head.horei_sbt = "2"
            Else
                ResultItems.Head.horei_sbt = "0"
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_081
            '配達指定・時間帯
            ResultItems.Head.haitatsushitei_zon_kbn = GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)

            'CVS判別コード
            If .chkShiteibasyo_Flg.Checked Then
                ' The checkbox gives 6 when checked and 0 when not; these are the only two values
                ' this method writes to cvs_hanbetsu_cd.
                ResultItems.Head.cvs_hanbetsu_cd = "6"
            Else
                ResultItems.Head.cvs_hanbetsu_cd = "0"
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_131
            ' The kukoriyo code is 0 only when the first button is checked and 1 in every other
            ' case; the leisure code is SelectedValue passed through GetString, since
            ' SelectedValue is Nothing when no item is chosen.
            If .rdoKukoriyo_kbn0.Checked Then
                ResultItems.Head.kukoriyo_kbn = "0"
            Else
                ResultItems.Head.kukoriyo_kbn = "1"
            End If
            '余暇区分
            ResultItems.Head.leisure_kbn = GetString(.cmbLeisure_kbn.SelectedValue)
        End With

        With m_form.Ucl420107H02P01V01_Value_131
            ' Blank or whitespace-only input leaves fukurosyuka_ymd unset. Otherwise the raw Text
            ' is stored rather than the trimmed value, so a value typed with a trailing space
            ' keeps that space.
            If .txtFukurosyuka_ymd.Text.Trim <> String.Empty Then
                ResultItems.Head.fukurosyuka_ymd = .txtFukurosyuka_ymd.Text
            End If
        End With

        Return ResultItems
    End Function
#End Region

#Region "紙面設定反映処理"
    ''' <summary>
    ''' 紙面設定反映処理
    ''' </summary>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        ' When both article boxes are empty they are overwritten without asking. If either has
        ' text, an OK/Cancel box appears and both are replaced only on OK, so Cancel keeps what
        ' the user typed.
        Dim ans As DialogResult
        With m_form
            If .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" AndAlso _
            .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "" Then
                .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
            Else
                ' The message is looked up by its ID with an empty argument array; the dialog
                ' blocks until the user answers.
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
    ''' Sets the payment and handling options by yuso_kosu_eda_no. Below 1 they are enabled, and the
    ''' weight panel is left as it is. Above 1 they and the weight panel are disabled. Exactly 1
    ''' enables them all, weight panel included. The cash-on-delivery amount boxes then follow the
    ''' third payment button, except in the case noted below. The checks after that can only disable
    ''' controls, so they override what the first part enabled.
    ''' </summary>
    Private Sub SetSbtEnable(ByVal yuso_kosu_eda_no As Integer)
        With m_form.Ucl420107H02P01V01_Value_02_021
            If yuso_kosu_eda_no < 1 Then
                .rdoChaku_sbt.Enabled = True     '着払
                .rdoDaibiki_sbt.Enabled = True   '代引き
                .rdoMoto_sbt.Enabled = True      'コレクト
                .rdoKakitome_security_sbt0.Enabled = True    '普通取扱
                .rdoKakitome_security_sbt2.Enabled = True    'レターパック
                .cmbPrint_no.Enabled = True 'とりまとめ印字項目

                If .rdoDaibiki_sbt.Checked = True Then
                    '代引き区分がONの場合
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True

                Else
                    '代引き区分がOFFの場合
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False

                End If

            Else
                ' This branch covers values of 1 and above; only values strictly above 1 lock the
                ' options.
                If yuso_kosu_eda_no > 1 Then

                    .rdoChaku_sbt.Enabled = False       '着払
                    .rdoDaibiki_sbt.Enabled = False     '代引き
                    .rdoMoto_sbt.Enabled = False        'コレクト
                    .rdoKakitome_security_sbt0.Enabled = False    '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = False    'レターパック
                    .cmbPrint_no.Enabled = False     'とりまとめ印字項目
                    .PnlJyuryo_sbt.Enabled = False          '重量超過制限区分
                    .Lbl_Jyuryo_sbt.Enabled = False         '重量超過制限区分
                Else
                    .PnlJyuryo_sbt.Enabled = True          '重量超過制限区分
                    .Lbl_Jyuryo_sbt.Enabled = True         '重量超過制限区分
                    .rdoChaku_sbt.Enabled = True           '着払
                    .rdoDaibiki_sbt.Enabled = True         '代引き
                    .rdoMoto_sbt.Enabled = True            'コレクト
                    .rdoKakitome_security_sbt0.Enabled = True         '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = True         'レターパック
                    .cmbPrint_no.Enabled = True      'とりまとめ印字項目
                End If

                ' Amounts are locked only when yuso_kosu_eda_no exceeds 1 and both the
                ' cash-on-delivery button and the grouping checkbox are checked. Example: with
                ' eda_no 2, cash on delivery checked and the checkbox clear, the amount boxes are
                ' enabled even though the payment buttons were just disabled.
                If .rdoDaibiki_sbt.Checked = True AndAlso m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked = True AndAlso yuso_kosu_eda_no > 1 Then
                    '代引き金額のTEXT入力はできない
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False

                Else
                    If .rdoDaibiki_sbt.Checked = True Then
                        '代引き区分がONの場合
                        m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True

                    Else
                        '代引き区分がOFFの場合
                        m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False

                    End If
                End If
            End If

            ' The remaining checks run for every yuso_kosu_eda_no. For example, with eda_no 0 and
            ' the second weight button checked, the handling buttons enabled at the top end up
            ' disabled.
            If .rdoKakitome_security_sbt2.Checked = True Then
                'レターパックの場合、封緘郵便は選択できない
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If

            ' When the third horei button is checked, the handling buttons and their label are
            ' locked.
            If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked = True Then
                .rdoKakitome_security_sbt0.Enabled = False          '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False          'レターパック
                .lblKakitome_security_sbt.Enabled = False           '取扱種別
            End If

            ' When the second weight button is checked, the handling buttons and every horei
            ' button are locked together with their labels.
            If .rdo_Jyuryo_sbt1.Checked = True Then

                .rdoKakitome_security_sbt0.Enabled = False          '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False          'レターパック
                .lblKakitome_security_sbt.Enabled = False           '取扱種別

                With m_form.Ucl420107H02P01V01_Value_07_021
                    'レターパック
                    .rdoHorei_sbt0.Enabled = False
                    'パック
                    .rdoHorei_sbt1.Enabled = False
                    '封緘郵便
                    .rdoHorei_sbt2.Enabled = False
                    '法令種別
                    .lblHorei_sbt.Enabled = False
                End With


            End If

            ' A FrzUtlPbyFlg of 0 always locks the third horei button; this is the same rule
            ' JyuryoCheck and HoreiCheck apply, so the button stays locked whichever of them runs
            ' last.
            If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
        End With
    End Sub

#End Region

#Region "料金項目発行する場合、チェックが入ります"
    ''' <summary>
    ''' An empty (or whitespace-only) code, or a code with no name found, calls SetView(True) on
    ''' Value_171 and returns. A code with a name calls SetView on Value_151 and SetView(False) on
    ''' Value_171. Only the empty-code branch clears lblSetshohin_nm.
    ''' </summary>
    Public Sub SetSetShohin()
        Dim SetshohinNm, Setshohin_cd As String
        With m_form.Ucl420107H02P01V01_Value_151
            Setshohin_cd = .txtSetshohin_cd.Text.Trim
            If Setshohin_cd = String.Empty Then
                .lblSetshohin_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_171.SetView(True)
                Exit Sub
            Else
                ' The lookup receives the untrimmed Text, while the empty test above used the
                ' trimmed value.
                SetshohinNm = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)

                If SetshohinNm = String.Empty Then
                    m_form.Ucl420107H02P01V01_Value_171.SetView(True)
                    Exit Sub
                Else
                    .SetView()
                    m_form.Ucl420107H02P01V01_Value_171.SetView(False)
                End If
            End If
        End With
    End Sub
#End Region

#Region "代引き区分の場合 代引き項目が使用する"
    ''' <summary>
    ''' Opens the cash-on-delivery amount area only when the third payment button is checked and
    ''' tempData's yuso_kosu_eda_no converts to at most 1. Otherwise the area is locked and the
    ''' amounts may be reset. Example: eda_no 2 with cash on delivery checked takes the locking
    ''' branch. Afterwards, the discount options in Value_091 are enabled unless the second payment
    ''' button is checked.
    ''' </summary>
    Public Sub MotochakuCheck()
        Dim cvs_hanbetsu_cd As String
        With m_form.Ucl420107H02P01V01_Value_031
            If (m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked = True) AndAlso _
                (GetInt(tempData.Head.yuso_kosu_eda_no) <= 1) Then
                '代引き区分がONの場合
                .txtDaibiki_shinadai_kingaku.Enabled = True

                '内消費税課税区分(ヘッダ)
                If .ChkTaxKbn() = "1" Then
                    ' When ChkTaxKbn returns 1 the tax box is editable. Any other result locks it
                    ' and forces 0, so a tax amount from an earlier entry is not kept.
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    '消費税が非対象の場合、消費税額はクリアする
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If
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

                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
                ' The amounts are zeroed unless tempData's trimmed cvs_hanbetsu_cd is exactly 1;
                ' with 1, the entered amounts stay in the now-disabled boxes. Example: a stored 6
                ' or 0 resets both boxes to 0.
                cvs_hanbetsu_cd = GetString(tempData.Head.cvs_hanbetsu_cd).Trim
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

                ' ClearView runs in this branch whether or not the amounts were kept above.
                .ClearView()

            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The discount label and its three buttons are locked when the second payment button
            ' is checked and unlocked for the other two payment choices; their Checked state is
            ' not changed.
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
    ''' With the second weight button checked, the first handling and first horei buttons are
    ''' selected and both groups are locked. Otherwise both groups are unlocked and the FrzUtlPbyFlg
    ''' and letter-pack rules are applied again. The unlock branch changes no Checked state, so a
    ''' selection forced earlier stays in place.
    ''' </summary>
    Public Sub JyuryoCheck()

        If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked = True Then
            '重量制限超過時 無制限がON場合

            With m_form.Ucl420107H02P01V01_Value_02_021
                '取扱
                .rdoKakitome_security_sbt0.Checked = True
                ' The selection is made before the buttons are disabled, so GetDataForPrintNo
                ' afterwards maps the handling choice to 0. With the first horei button the only
                ' one checked, the horei code also becomes 0.
                .rdoKakitome_security_sbt0.Enabled = False '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False 'レターパック
                .lblKakitome_security_sbt.Enabled = False
            End With

            With m_form.Ucl420107H02P01V01_Value_07_021
                .rdoHorei_sbt0.Checked = True 'レターパック
                .rdoHorei_sbt0.Enabled = False 'レターパック
                .rdoHorei_sbt1.Enabled = False 'パック
                .rdoHorei_sbt2.Enabled = False '封緘郵便
                .lblHorei_sbt.Enabled = False '法令種別
            End With
        Else
            '重量制限超過時　有制限の場合
            With m_form.Ucl420107H02P01V01_Value_02_021
                '取扱
                .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                .lblKakitome_security_sbt.Enabled = True
            End With

            '法令種別
            m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True

            ' FrzUtlPbyFlg 0 reopens only the first two horei buttons; any other value reopens all
            ' three.
            With m_form.Ucl420107H02P01V01_Value_07_021
                '帳票出力設定
                If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                    .rdoHorei_sbt0.Enabled = True 'レターパック
                    .rdoHorei_sbt1.Enabled = True 'パック
                    .rdoHorei_sbt2.Enabled = False '封緘郵便
                Else
                    .rdoHorei_sbt0.Enabled = True 'レターパック
                    .rdoHorei_sbt1.Enabled = True 'パック
                    .rdoHorei_sbt2.Enabled = True '封緘郵便
                End If
            End With

            ' This runs after the buttons are reopened, so a checked letter-pack handling button
            ' re-locks the third horei button that the line above may have just enabled.
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked = True Then
                'レターパック場合、封緘郵便は使用できない
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False '封緘郵便
            End If
        End If
    End Sub
#End Region

#Region "法令種別はパックの項目が変更すると、その他項目の設定変更するの処理"
    ''' <summary>
    ''' Fits the weight and handling buttons to the chosen horei button and applies FrzUtlPbyFlg
    ''' again. Then, if the print-number combo's code appears in m_YuMailMatomePrintNo, it also
    ''' locks the weight buttons and all three horei buttons.
    ''' </summary>
    Public Sub HoreiCheck()
        Dim print_no_cd As String
        Dim print_no_nm As String
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The second and third horei buttons both lock the weight buttons. The second leaves
            ' handling open; the third locks it.
            If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked = True Then
                '法令種別 パック
                '重量制限区分
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
                .Lbl_Jyuryo_sbt.Enabled = False '重量制限超過時
                .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                .lblKakitome_security_sbt.Enabled = True '取扱種別
            ElseIf m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked = True Then
                '封緘郵便
                '重量制限区分
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
                .Lbl_Jyuryo_sbt.Enabled = False '重量制限超過時
                .rdoKakitome_security_sbt0.Enabled = False '普通取扱
                .rdoKakitome_security_sbt2.Enabled = False 'レターパック
                .lblKakitome_security_sbt.Enabled = False '取扱種別
            Else
                '普通取扱の場合
                If .rdoKakitome_security_sbt0.Checked = True Then
                    '重量制限区分
                    .rdo_Jyuryo_sbt0.Enabled = True '有制限
                    .rdo_Jyuryo_sbt1.Enabled = True '無制限
                    .Lbl_Jyuryo_sbt.Enabled = True '重量制限超過時
                End If
                ' In the remaining case nothing is disabled. The weight buttons reopen only when
                ' the first handling button is checked, and the handling buttons reopen only when
                ' the first weight button is checked, so controls locked by an earlier call
                ' otherwise stay locked.
                If .rdo_Jyuryo_sbt0.Checked = True Then
                    .rdoKakitome_security_sbt0.Enabled = True '普通取扱
                    .rdoKakitome_security_sbt2.Enabled = True 'レターパック
                    .lblKakitome_security_sbt.Enabled = True '取扱種別
                End If
            End If
        End With

        If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False '封緘郵便
        End If
        ' The selected code is trimmed, and an empty selection skips the table lookup below,
        ' leaving chk_thtr False.
        print_no_cd = GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim

        print_no_nm = GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Text)
        Dim chk_thtr As Boolean = False


        If Not print_no_cd.Equals(String.Empty) Then
            ' Only the part before the first '#' is matched, in single quotes, against CONSTANT01
            ' through a DataTable filter. Example: a code "12#X" is looked up as '12'. One or more
            ' matching rows set chk_thtr.
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & print_no_cd.Trim().Split("#"c)(0) & "'").Length > 0 Then
                '有メールとりまとめありの場合
                chk_thtr = True
            End If
        End If

        ' This step only disables controls, so with no match the states set earlier in the method
        ' remain; the horei label is not touched here.
        If chk_thtr = True Then
            'チェックを入れる各社内容
            With m_form.Ucl420107H02P01V01_Value_02_021
                '重量制限区分
                .rdo_Jyuryo_sbt0.Enabled = False '有制限
                .rdo_Jyuryo_sbt1.Enabled = False '無制限
            End With
            With m_form.Ucl420107H02P01V01_Value_07_021
                'レターパック
                .rdoHorei_sbt0.Enabled = False
                'パック
                .rdoHorei_sbt1.Enabled = False
                '封緘郵便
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
        ' Reads the user link master row and handles four mail flags the same way. A value of 0
        ' locks the label and radio pair and selects the "not used" button; any other value
        ' unlocks them and keeps the current choice. When no row is found, every control is left
        ' as it was.
        Dim UsrLinMst As DataRow

        ' No key is passed here; the row is located by FindByPrimaryKey itself.
        UsrLinMst = T070UsrLinMst.FindByPrimaryKey()

        If UsrLinMst IsNot Nothing Then
            'ユーザ毎リンクマスタ項目：局留めメール区分が「0: フリーメールアドレスは使用しないが」の場合「局留めメール」項目を使用不可とする
            With m_form.Ucl420107H02P01V01_Value_041
                ' The column value is converted with GetString before the comparison, and only an
                ' exact "0" locks the item.
                If GetString(UsrLinMst.Item("kyokudome_mail_kbn")) = "0" Then
                    .lblTodoke_kyokudomemail_kbn.Enabled = False 'フリーメール区分のラベル
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = False '局留めメール(使用しない)
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = False '局留めメール(使用する)
                    ' The "not used" button is selected after the pair is disabled, so a "use"
                    ' choice made earlier cannot stay selected while the user is unable to change
                    ' it.
                    .rdoTodoke_kyokudomemail_kbn0.Checked = True  '使用しない
                Else
                    .lblTodoke_kyokudomemail_kbn.Enabled = True 'フリーメール区分のラベル
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = True '局留めメール(使用しない)
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = True '局留めメール(使用する)
                End If
                'ユーザ毎リンクマスタ項目：配達メール区分が「0: フリーメールアドレスは使用しないが」の場合「配達メール」項目を使用不可とする
                If GetString(UsrLinMst.Item("haitatsumail_kbn")) = "0" Then
                    .lblTodoke_haitatsumail_kbn.Enabled = False '配達メール区分のラベル
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False '配達メール(使用しない)
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False '配達メール(使用する)
                    .rdoTodoke_haitatsumail_kbn0.Checked = True  '使用しない
                Else
                    .lblTodoke_haitatsumail_kbn.Enabled = True '配達メール区分のラベル
                    .rdoTodoke_haitatsumail_kbn0.Enabled = True  '配達メール(使用しない)
                    .rdoTodoke_haitatsumail_kbn1.Enabled = True  '配達メール(使用する)
                End If
                'ユーザ毎リンクマスタ項目：再配達メール区分が「0: フリーメールアドレスは使用しないが」の場合「再配達メール」項目を使用不可とする
                If GetString(UsrLinMst.Item("saihaitatsumail_kbn")) = "0" Then
                    .lblTodoke_saihaitatsumail_kbn.Enabled = False '再配達メール区分のラベル
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = False     '再配達メール(使用しない)
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = False     '再配達メール(使用する)
                    .rdoTodoke_saihaitatsumail_kbn0.Checked = True      '使用しない
                Else
                    .lblTodoke_saihaitatsumail_kbn.Enabled = True '再配達メール区分のラベル
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = True      '再配達メール(使用しない)
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = True      '再配達メール(使用する)
                End If
            End With

            With m_form.Ucl420107H02P01V01_Value_051
                'ユーザ毎リンクマスタ項目：配達完了メール区分が「0: フリーメールアドレスは使用しないが」の場合「配達完了メール通知」項目を使用不可とする
                If GetString(UsrLinMst.Item("haitatsukanryo_mail_kbn")) = "0" Then
                    .lblGoirai_todokemail_kbn.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Enabled = False
                    .rdoGoirai_todokemail_kbn1.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Checked = True  '使用しない
                Else
                    .lblGoirai_todokemail_kbn.Enabled = True
                    .rdoGoirai_todokemail_kbn0.Enabled = True
                    .rdoGoirai_todokemail_kbn1.Enabled = True
                End If
            End With
        End If
    End Sub
#End Region


End Class
