' Turns the label-print entry form's control states into a T070DpcPlnTrxData entity and keeps the
' form's linked options consistent by enabling, disabling or resetting controls. GetTemplateData
' fills the shared tempData field, and MotochakuCheck later reads that field's branch number and
' CVS code, so the template must be loaded before that check gives meaningful results.
' GetDataForPrintNo instead builds a fresh entity straight from the controls, with sender and
' recipient combo values carried as comma-separated ID strings. SetSbtEnable and JyuryoCheck apply
' broad enables first and narrower disables afterwards, so the last matching rule decides the
' state of compensation option 2.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

    'フォーム

    ''' <summary>
    ''' テンプレートよりデータを取得する
    ''' </summary>
    ''' <returns>宛先住所データテーブル</returns>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetData is called with the shared tempData field and 1, and that field is then returned;
        ' MotochakuCheck reads tempData, so this call needs to have run first for its
        ' branch-number and CVS tests to reflect the template.
        GetData(tempData, 1)
        Return tempData
    End Function

    ''' <summary>
    ''' テンプレートなしで、権限に応じた住所を取得する
    ''' </summary>
    ''' <returns>宛先住所データテーブル</returns>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' A new entity is built on each call, so nothing carries over from tempData. Fields that
        ' no branch below assigns keep whatever the constructor leaves there, such as
        ' motochaku_sbt when no type radio is checked, or fukurosyuka_ymd when its box is blank.
        Dim entity As New T070DpcPlnTrxHer.T070DpcPlnTrxData()
        ' テンプレート利用なし
        entity.Head.yubin_sbt = "0"
        entity.Head.input_kbn = "5"   '引き受け一覧からの呼出
        ' 初期値セット
        entity.Head.com_member_id = SystemContext.ComMemberID
        entity.Head.com_pc_id = SystemContext.ComPcID
        entity.Head.login_user_id = SystemContext.LoginUserID

        ' Called before any control is read, so every read below sees the form as it stands after
        ' this reset.
        SyukaSakiReset()

        '引受元企業
        Dim moto_commember_id As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_101.cmbMoto_commember_id.SelectedValue)
        Dim stKINMB() As String
        If Not moto_commember_id.Equals(String.Empty) Then
            ' The selected value is a comma-separated member, PC and login-user triple mapped by
            ' index 0 to 2, so a non-empty value with fewer than three parts throws
            ' IndexOutOfRangeException here. An empty selection leaves all three IDs Nothing.
            stKINMB = moto_commember_id.Split(",")
            entity.Head.moto_commember_id = stKINMB(0)
            entity.Head.moto_pc_id = stKINMB(1)
            entity.Head.moto_login_user_id = stKINMB(2)
        Else
            entity.Head.moto_commember_id = Nothing
            entity.Head.moto_pc_id = Nothing
            entity.Head.moto_login_user_id = Nothing
        End If
        '相手方
        Dim saki_com As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        Dim stmen() As String
        If Not saki_com.Equals(String.Empty) Then
            ' The recipient uses the same three-part layout: for a value "A,B,C",
            ' saki_com_member_id becomes A, saki_com_pc_id becomes B and saki_login_user_id
            ' becomes C.
            stmen = saki_com.Split(",")
            entity.Head.saki_com_member_id = stmen(0)
            entity.Head.saki_com_pc_id = stmen(1)
            entity.Head.saki_login_user_id = stmen(2)
        Else
            entity.Head.saki_com_member_id = Nothing
            entity.Head.saki_com_pc_id = Nothing
            entity.Head.saki_login_user_id = Nothing
        End If
        '集荷区分
        If m_form.Ucl420107H02P01V01_Value_11_011.chkSyuka_kibou_kbn.Checked = True Then
            ' A checked box gives "1" and an unchecked one gives "2"; this flag never gets "0".
            entity.Head.syuka_kibou_kbn = "1"
        Else
            entity.Head.syuka_kibou_kbn = "2"
        End If
        '集荷日付
        entity.Head.syuka_ymd = m_form.Ucl420107H02P01V01_Value_11_011.txtSyuka_ymd.Text.Replace("/", "")
        '集荷時間帯区分
        If m_form.Ucl420107H02P01V01_Value_11_011.rdoSyuka_zon_kbn1.Checked = True Then
            ' Only the first zone radio maps to YUPACK_KANYI. Any other state, including none
            ' checked, maps to YUBIAN_KANYI.
            entity.Head.syuka_zon_kbn = YUPACK_KANYI
        Else
            entity.Head.syuka_zon_kbn = YUBIAN_KANYI
        End If
        ' **引受区分
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked Then
            ' The three type radios are tested separately. Moto gives motochaku "0" and daibiki
            ' "0", Chaku gives "1" and "0", and Daibiki gives "0" and "1". If none is checked,
            ' both fields stay unassigned. If more than one were checked, the later test would
            ' win.
            entity.Head.motochaku_sbt = "0"
            entity.Head.daibiki_sbt = "0"
        End If
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked Then
            entity.Head.motochaku_sbt = "1"
            entity.Head.daibiki_sbt = "0"
        End If
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked Then
            entity.Head.motochaku_sbt = "0"
            entity.Head.daibiki_sbt = "1"
        End If
        ' 書留セキュリティ区分
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked Then
            ' Only sbt0 is tested, so every other state, including sbt2 or neither, yields "2".
            entity.Head.kakitome_security_sbt = "0"
        Else
            entity.Head.kakitome_security_sbt = "2"
        End If
        ' 5. ご依頼書類
        With m_form.Ucl420107H02P01V01_Value_051
            ' The value is fixed at "0"; no control inside this With block is read.
            entity.Head.goirai_todokehagaki_kbn = "0"
        End With
        ' 7. 補償
        If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked Then
            ' sbt1 gives "1" and sbt2 gives "2". Anything else, including sbt0 or no selection,
            ' gives "0".
            entity.Head.horei_sbt = "1"
        ElseIf m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked Then
            entity.Head.horei_sbt = "2"
        Else
            entity.Head.horei_sbt = "0"
        End If
        ' 8. **指定場所
        ' 選択値
        entity.Head.haitatsushitei_zon_kbn = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedValue)
        'CVS版区分
        If m_form.Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked Then
            ' The check box chooses between CVS code "6" and "0". MotochakuCheck compares
            ' tempData's code with "1", a value this method never produces.
            entity.Head.cvs_hanbetsu_cd = "6"
        Else
            entity.Head.cvs_hanbetsu_cd = "0"
        End If
        ' 10. 空港利用区分
        If m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked Then
            ' The flag is "0" only when rdoKukoriyo_kbn0 is checked; in every other state it is
            ' "1".
            entity.Head.kukoriyo_kbn = "0"
        Else
            entity.Head.kukoriyo_kbn = "1"
        End If
        '余暇サービス
        entity.Head.leisure_kbn = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedValue)
        ' The blank test trims the text, but the stored value is the untrimmed text with its
        ' slashes kept, unlike syuka_ymd above. A blank box leaves fukurosyuka_ymd unassigned.
        If m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text.Trim <> String.Empty Then
            entity.Head.fukurosyuka_ymd = m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text
        End If

        Return entity
    End Function

    ''' <summary>
    ''' ②-6　貼紙モードによる帳票読込の注意喚起メッセージから呼ばれるファンクション
    ''' </summary>
    ''' <param name="MstKiji1">記事１</param>
    ''' <param name="MstKiji2">記事２</param>
    ''' <remarks></remarks>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        ' The boxes are filled silently only when both article boxes are empty. If either one has
        ' text, the user is asked first, and Cancel keeps both current values. The two boxes are
        ' always written together, never one alone.
        If m_form.Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" AndAlso m_form.Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "" Then
            m_form.Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
            m_form.Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
        Else
            Dim sMsgResult As DialogResult
            sMsgResult = MessageBox.Show(MessageManger.GetMessage("I0742010216"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            '確認メッセージにてＯＫが選択されたら貼り紙モードで帳票を読み込む
            If sMsgResult = Windows.Forms.DialogResult.OK Then
                m_form.Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                m_form.Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
            End If
        End If
    End Sub

    ''' <summary>
    ''' メール通知用項目を制御するための関数
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub SetMailEnable()
        ' If no row is found, the method ends with every mail control unchanged.
        Dim DR_LinkInfoMst As DataRow = T070UsrLinMst.FindByPrimaryKey
        If Not DR_LinkInfoMst Is Nothing Then
            ''例外管理メール選択可能状態を設定
            With Me.m_form.Ucl420107H02P01V01_Value_041
                ' The same rule applies to each of the four mail flags. A value of "0" disables
                ' the label and both radios and forces option 0 checked, so a disabled group can't
                ' keep option 1 on. Any other value re-enables them but leaves the user's current
                ' choice as it is.
                If DBHelper.GetString(DR_LinkInfoMst.Item("kyokudome_mail_kbn")) = "0" Then
                    .lblTodoke_kyokudomemail_kbn.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Checked = True
                Else
                    .lblTodoke_kyokudomemail_kbn.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = True
                End If

                ''配達完了メール選択可能状態を設定
                If DBHelper.GetString(DR_LinkInfoMst.Item("haitatsumail_kbn")) = "0" Then
                    .lblTodoke_haitatsumail_kbn.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_haitatsumail_kbn.Enabled = True
                    .rdoTodoke_haitatsumail_kbn0.Enabled = True
                    .rdoTodoke_haitatsumail_kbn1.Enabled = True
                End If

                ''再配達メール選択可能状態を設定
                If DBHelper.GetString(DR_LinkInfoMst.Item("saihaitatsumail_kbn")) = "0" Then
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

            ''ご依頼書の完了通知メール選択可能状態を設定
            With Me.m_form.Ucl420107H02P01V01_Value_051
                If DBHelper.GetString(DR_LinkInfoMst.Item("haitatsukanryo_mail_kbn")) = "0" Then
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

    ''' <summary>
    ''' 各種入力項目の入力可状態を設定する
    ''' </summary>
    ''' <remarks>
    ''' yuso_kosu_eda_no:輸送個数枝番
    ''' </remarks>
    Private Sub SetSbtEnable(ByVal yuso_kosu_eda_no As Integer)
        Dim saki_com As String
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The branch number splits three ways. A value below 1, for example 0, only enables.
            ' Exactly 1 also enables the weight panel. A value above 1, for example 2, locks the
            ' type radios, the print number and the weight panel.
            If yuso_kosu_eda_no < 1 Then
                .rdoChaku_sbt.Enabled = True
                .rdoDaibiki_sbt.Enabled = True
                .rdoMoto_sbt.Enabled = True
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True
                .cmbPrint_no.Enabled = True
                ' In this branch, the amount boxes simply follow whether cash-on-delivery is
                ' selected.
                If .rdoDaibiki_sbt.Checked Then
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                End If
            Else
                If yuso_kosu_eda_no > 1 Then
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .rdoMoto_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .cmbPrint_no.Enabled = False
                    .PnlJyuryo_sbt.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                Else
                    .PnlJyuryo_sbt.Enabled = True
                    .Lbl_Jyuryo_sbt.Enabled = True
                    .rdoChaku_sbt.Enabled = True
                    .rdoDaibiki_sbt.Enabled = True
                    .rdoMoto_sbt.Enabled = True
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .cmbPrint_no.Enabled = True
                End If

                ' For branch 2 or later with cash-on-delivery and the consolidation box checked,
                ' the amounts are locked. Branch 2 with cash-on-delivery but the box unchecked
                ' falls to the next test, so the amounts stay editable.
                If .rdoDaibiki_sbt.Checked AndAlso m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked = True AndAlso yuso_kosu_eda_no > 1 Then
                    '輸送個数枝番が２件目以降の場合、支払額の入力を不能にする。
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                ElseIf .rdoDaibiki_sbt.Checked Then
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                End If
            End If
            ' The tests from here on only disable. Nothing in this method turns option 2 or the
            ' registered-mail radios back on; JyuryoCheck's non-weight branch does.
            If .rdoKakitome_security_sbt2.Checked Then
                'セキュリティのみの場合
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
            If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked Then
                '引受区分　制御 
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .lblKakitome_security_sbt.Enabled = False
            End If
            '2017/01/10  重量制限のみの場合、項目を使用不可にする add start
            If .rdo_Jyuryo_sbt1.Checked Then
                '引受区分　制御 
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .lblKakitome_security_sbt.Enabled = False
                With m_form.Ucl420107H02P01V01_Value_07_021
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                    .lblHorei_sbt.Enabled = False
                End With
            End If
            '2017/01/10  重量制限のみの場合、項目を使用不可にする add end

        End With
        ' This runs after all the form-driven rules, so the recipient lookup can only narrow them.
        ' When the lookup is false, option 2 ends disabled whatever the steps above decided.
        saki_com = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        ' Only the first two comma-separated parts, member ID and PC ID, are passed to the
        ' lookup. A non-empty value needs at least two parts here.
        If Not saki_com.Equals(String.Empty) AndAlso Not T070MemberDic.GetFrzUtlPbyFlg(saki_com.Split(",")(0), saki_com.Split(",")(1)) Then
            '冷凍圏外の場合
            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' セットアイテム入力項目の活性状態を変更する
    ''' </summary>
    Public Sub SetSetShohin()

        ' A blank code clears the name label. An unknown code leaves the label text as it was but
        ' still calls SetView(True) on the 171 control. Only a code whose name is found calls
        ' SetView on this control and SetView(False) on the 171 control.
        With m_form.Ucl420107H02P01V01_Value_151
            'セットアイテムコードの入力をチェック
            If .txtSetshohin_cd.Text.Trim = String.Empty Then
                'セットアイテムコードが入力されていない場合、セットアイテム名をクリア
                .lblSetshohin_nm.Text = String.Empty
                '個別設定モードからセットアイテムコードを入力・解除した時の対応
                m_form.Ucl420107H02P01V01_Value_171.SetView(True)
            Else
                'セットアイテムコードが入力されている場合、セットアイテム名を取得し、
                '取得できればセットアイテム入力欄を開く
                Dim setshohin As String = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                'セットアイテム名が取得できるか判定
                If setshohin = String.Empty Then
                    'セットアイテムコードが存在しない場合、セットアイテムを閉じる
                    '個別設定モードからセットアイテムコードを入力・解除した時の対応
                    m_form.Ucl420107H02P01V01_Value_171.SetView(True)
                Else
                    .SetView()
                    m_form.Ucl420107H02P01V01_Value_171.SetView(False)
                End If
            End If
        End With


    End Sub


    ''' <summary>
    ''' 戻の場合の入力値チェック
    ''' </summary>
    Public Sub MotochakuCheck()
        With m_form.Ucl420107H02P01V01_Value_031
            ' This reads tempData, so GetTemplateData must have filled it first. For example, with
            ' cash-on-delivery selected and branch number 2, the condition is false, so the amount
            ' boxes are disabled and may be zeroed below.
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked AndAlso DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1 Then
                '代引の場合内訳金額を修正可能にする。
                .txtDaibiki_shinadai_kingaku.Enabled = True
                ' The tax box is editable only when ChkTaxKbn is "1". Otherwise it is locked and
                ' its text is reset to "0".
                If (.ChkTaxKbn = "1") Then
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    'ゆうパック以外の物の場合は消費税入力不可能とする
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If
                .btnDaibiki.Enabled = True

                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinadai_kingaku.Enabled = True
                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinashohizei_kingaku.Enabled = True
                .lblDaibiki_shinainshizei_kingaku2.Enabled = True
                .lblDaibiki_shinainshizei_kingaku.Enabled = True
                .lblDaibiki_shinasokin_kingaku2.Enabled = True
                .lblDaibiki_shinasokin_kingaku.Enabled = True
                .lblDaibiki_shinasokin_amn2.Enabled = True
                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Enabled = True

            Else
                '代引場合以外内訳金額を修正不可能にする。
                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
                Dim SyoukanSoft As String = DBHelper.GetString(tempData.Head.cvs_hanbetsu_cd).Trim()
                ' The amounts are zeroed unless tempData's trimmed CVS code is exactly "1". With
                ' "1", the existing figures are kept even though the boxes are disabled.
                If SyoukanSoft <> "1" Then
                    .txtDaibiki_shinadai_kingaku.Text = "0"
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If

                .btnDaibiki.Enabled = False

                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinadai_kingaku.Enabled = False
                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinashohizei_kingaku.Enabled = False
                .lblDaibiki_shinainshizei_kingaku2.Enabled = False
                .lblDaibiki_shinainshizei_kingaku.Enabled = False
                .lblDaibiki_shinasokin_kingaku2.Enabled = False
                .lblDaibiki_shinasokin_kingaku.Enabled = False
                .lblDaibiki_shinasokin_amn2.Enabled = False
                Me.m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Enabled = False

                ' ClearView runs on the 031 control in every path that is not editable
                ' cash-on-delivery, after the amount boxes have been handled.
                .ClearView()

            End If
        End With

        ' This test is separate from the cash-on-delivery test above. Only the collect-on-arrival
        ' radio disables the discount choices.
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked Then
            '着の場合割区分、「同一」「複数」を非表示にする。
            m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = False
            m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = False
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = False
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = False
        Else
            '着ではない場合割区分、「同一」「複数」を表示可とする。
            m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = True
            m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = True
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = True
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 重量制限によるチェック
    ''' </summary>
    Public Sub JyuryoCheck()
        'MOD start 2017/01/10  重量制限を追加
        If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked Then
            '重量制限のみの場合
            With m_form.Ucl420107H02P01V01_Value_02_021
                ' Option 0 is checked before the radios are disabled, so the form is left with a
                ' fixed selection. Compensation is handled the same way below.
                .rdoKakitome_security_sbt0.Checked = True
                '書留ではない場合引受区分を無効かします。
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .lblKakitome_security_sbt.Enabled = False
            End With
            With m_form.Ucl420107H02P01V01_Value_07_021
                .rdoHorei_sbt0.Checked = True
                '補償を無効化します
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
                .lblHorei_sbt.Enabled = False
            End With

        Else
            With m_form.Ucl420107H02P01V01_Value_02_021
                ' This re-enables the type and registered-mail radios that the weight-only branch
                ' or SetSbtEnable may have disabled. The compensation options are then narrowed
                ' again below.
                .rdoChaku_sbt.Enabled = True
                .rdoDaibiki_sbt.Enabled = True
                .rdoMoto_sbt.Enabled = True
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True
                .lblKakitome_security_sbt.Enabled = True
            End With
            '無効化した補償を復活
            m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True
            With m_form.Ucl420107H02P01V01_Value_07_021
                ' This uses the logged-in member's own flag. A value of "0" keeps option 2
                ' disabled, and any other value enables it.
                If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    '冷凍圏外の場合、「冷蔵圏内貨物（クール便）」を無効
                    .rdoHorei_sbt2.Enabled = False
                Else
                    .rdoHorei_sbt0.Enabled = True
                    .rdoHorei_sbt1.Enabled = True
                    .rdoHorei_sbt2.Enabled = True
                End If
            End With

            ' This runs after the member test, so security-only mode overrides it. For example,
            ' with flag "1", option 2 is enabled just above and then turned off here.
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                'セキュリティのみの場合
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
            'MOD end 2017/01/10  重量制限を追加
        End If
        ' This runs in both branches, so the recipient lookup is evaluated even in weight-only
        ' mode.
        Dim saki_com As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)

        ' As in SetSbtEnable, this runs last, and a non-empty recipient value needs at least
        ' two comma-separated parts.
        If Not saki_com.Equals(String.Empty) AndAlso Not T070MemberDic.GetFrzUtlPbyFlg(saki_com.Split(",")(0), saki_com.Split(",")(1)) Then
            '冷凍圏外の場合
            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
        End If

    End Sub

End Class
