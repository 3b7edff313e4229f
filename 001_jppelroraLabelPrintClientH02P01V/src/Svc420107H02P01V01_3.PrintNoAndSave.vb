' Switches screen 3's input panels between a locked state and a normal state, depending on whether
' the chosen label print number belongs to the bulk postal-code print choices (YuMailMatomeMode),
' and saves the form's data. SetPrintNoCheck refreshes the cash-on-delivery amount and count
' fields from the current form data on every call, but rebuilds the enabled and checked states of
' the other panels only when the bulk mode has changed since the last rebuild or the caller forces
' it. SetTodokeGroup forces that rebuild after an empty delivery-group code is handled. InsertData
' and UpdateData both fill tempData through GetData mode 1 and write it. Each then stores the
' saved count in yuso_kosu and refills compareRow with mode 2, so the next UpdateData can tell
' whether the count was changed.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Screen 3's print-number control (SetPrintNoCheck(argFlg)), delivery-group control and the
''' register/update entry points, called by the other pieces of this class (SetPrintNoCheck(),
''' SetPageData) and by the form's pieces. They follow screen 5's members of the same names
''' (Svc420107H02P01V01_5.PrintNoAndSave.vb); screen 5 is screen 3 with the member panels added.
''' </summary>
Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    ''' <summary>
    ''' MainFormにてラベル印刷部数が変更された場合のコントロール活性制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetPrintNoCheck(ByVal argFlg As Boolean)
        ' The selection and the combo's enabled state are read once, at the start. The normal
        ' branch below uses print_no_enabled to decide panel 131, so a later change to the combo
        ' within this call has no effect.
        Dim print_no As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim
        Dim print_no_enabled As Boolean = m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Enabled
        Dim fncCommon As New Fnc420107H02P01V01_3(m_form)
        ' This local holds the mode for the current selection. The m_YuMailMatomeMode field holds
        ' the mode as of the previous rebuild, and the two are compared further down.
        Dim YuMailMatomeMode As Boolean = False

        ' An empty selection keeps the mode False. Otherwise only the text before the first '#' is
        ' matched against CONSTANT01 in m_YuMailMatomePrintNo. For example, "12#3" looks up
        ' CONSTANT01 = '12', and any matching row turns the mode on.
        If Not print_no.Equals(String.Empty) Then
            '取込の一括郵便番号No印刷の選択肢か確認
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & print_no.Trim.Split("#"c)(0) & "'").Length > 0 Then
                YuMailMatomeMode = True
            End If
        End If

        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        ' The current form contents drive the cash-on-delivery and count display below. This
        ' happens on every call, before and independent of the mode-change test.
        data = m_form.GetFormData
        ' The value "2" from getDaibikiMatomeKbn selects the first layout. Every other value,
        ' including an empty one, falls to Case Else.
        Select Case getDaibikiMatomeKbn(data)
            '一括払いの場合
            Case "2"
                ' The amount is hidden and zeroed both in the label text and in the panel's
                ' daibiki_shinasokin_amn property. This keeps a previously calculated amount from
                ' surviving into this layout.
                m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Visible = False
                m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn2.Visible = False
                m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Text = "0"
                m_form.Ucl420107H02P01V01_Value_031.daibiki_shinasokin_amn = 0
                '25.02.24 ADD START
                m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Visible = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblHikikaekin_syuyaku_kbn.Visible = False
                ' The checkbox is hidden in this case, but its checked state still records the
                ' combination motochaku_sbt "0" with daibiki_sbt "1". Any other combination leaves
                ' it unchecked.
                If data.Head.motochaku_sbt = "0" And data.Head.daibiki_sbt = "1" Then
                    m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked = True
                Else
                    m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked = False
                End If
                '一括払い表示時は点数を表示として返す
                m_form.Ucl420107H02P01V01_Value_07_021.lblYuso_kosu.Visible = True
                m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Visible = True
                '25.02.24 ADD  END
            Case Else
                ' The same motochaku_sbt "0" / daibiki_sbt "1" pair decides whether the amount is
                ' shown and recalculated. CalculateShinainshizei_kingaku receives the goods amount
                ' as an integer, the tax amount as a decimal, and the remittance division from the
                ' form data.
                If data.Head.motochaku_sbt = "0" And data.Head.daibiki_sbt = "1" Then
                    m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Visible = True
                    '20.09.29 ADD START
                    m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn2.Visible = True
                    '20.09.29 ADD END
                    m_form.Ucl420107H02P01V01_Value_031.CalculateShinainshizei_kingaku(DBHelper.GetInt(m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Value), DBHelper.GetDecimal(m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Text), data.Head.daibiki_sokin_kbn)
                Else
                    m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Visible = False
                    '20.09.29 ADD START
                    m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn2.Visible = False
                    '20.09.29 ADD END
                    m_form.Ucl420107H02P01V01_Value_031.lblDaibiki_shinasokin_amn.Text = "0"
                    m_form.Ucl420107H02P01V01_Value_031.daibiki_shinasokin_amn = 0
                End If
                '25.02.24 ADD START
                m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Visible = False
                ' Outside case "2", the checkbox is always hidden and unchecked, whatever the pair
                ' of codes.
                m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblHikikaekin_syuyaku_kbn.Visible = False
                '一括払い以外時は重量として返す
                If data.Head.motochaku_sbt = "0" And data.Head.daibiki_sbt = "1" Then
                    ' For the same code pair, the count field is hidden and its text cleared.
                    ' SetLoginButton is then called with the integer of that now-empty text and 1.
                    m_form.Ucl420107H02P01V01_Value_07_021.lblYuso_kosu.Visible = False
                    m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Visible = False
                    m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text = String.Empty
                    '共通関数
                    fncCommon.SetLoginButton(DBHelper.GetInt(m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text.Trim), 1)
                Else
                    m_form.Ucl420107H02P01V01_Value_07_021.lblYuso_kosu.Visible = True
                    m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Visible = True
                End If
                '25.02.24 ADD  END
        End Select
        '前月取込の一括郵便番号No印刷が処理ボタン一括セット以外の場合、
        '今月取込の一括郵便番号No印刷が選択された時以外は制御を行わない
        If Not (YuMailMatomeMode = m_YuMailMatomeMode) Or argFlg Then
            ' The whole block runs only when the mode just computed differs from
            ' m_YuMailMatomeMode, or when argFlg is True. Otherwise the control states stay as
            ' they are. The new mode is stored in m_YuMailMatomeMode at the end of the block. In
            ' bulk mode, every choice below is first set to its default and then disabled.
            If YuMailMatomeMode Then
                ' The first option is checked before the group is disabled, so the locked state
                ' always holds that option.
                m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.Checked = True
                m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_021.Lbl_Jyuryo_sbt.Enabled = False
                '届け先の到着便コントロールセット関数
                m_form.Ucl420107H02P01V01_Value_041.lblTodoke_haitatsumail_kbn.Enabled = False
                ' Both mail-notice groups are disabled and forced to their "0" option. The mode is
                ' then passed on to panel 041.
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Checked = True
                m_form.Ucl420107H02P01V01_Value_041.lblTodoke_saihaitatsumail_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Checked = True
                '一括郵便番号No印刷設定
                m_form.Ucl420107H02P01V01_Value_041.YuMailMatomeMode = YuMailMatomeMode

                '空港利用コントロールセット関数
                '空港利用以外の制御を行う
                m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = False
                ' Panel 131 is only disabled here; the values the user entered are kept. Panels
                ' 07_021 and 081 below, by contrast, are reset.
                m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = False

                '概要利用コントロールセット関数
                '概要利用以外の制御を行う
                m_form.Ucl420107H02P01V01_Value_07_021.lblNote.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkWaremono_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblWaremono_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkNamamono_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblNamamono_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkBinrui_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblBinrui_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkSakasama_ng_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblSakasama_ng_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkShitadumi_ng_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblShitadumi_ng_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblSize_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = False
                '一個当たり個数初期は空にする
                m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblYuso_kosu.Enabled = False
                ' Every attribute checkbox is cleared, the size list goes to its first item and
                ' the first category option is checked. The count is cleared, and SetLoginButton
                ' is called again with that cleared count.
                m_form.Ucl420107H02P01V01_Value_07_021.chkWaremono_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkNamamono_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkBinrui_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkSakasama_ng_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.chkShitadumi_ng_kbn.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.SelectedIndex = 0
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text = String.Empty
                'JIRA_No.1418 2020/02/13
                fncCommon.SetLoginButton(DBHelper.GetInt(m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Text.Trim), 1)
                'JIRA_No.1418 End 2020/02/13

                '配達指定・時間帯コントロールセット関数
                '配達指定以外の制御を行う
                m_form.Ucl420107H02P01V01_Value_081.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.lblTomeoki_kikan.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.cmbTomeoki_kikan.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.Label6.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.LabelEx1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Visible = False
                ' The date is cleared, the holding-period list goes to its first item, and index
                ' -1 leaves the time-zone list with no item selected.
                m_form.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_081.cmbTomeoki_kikan.SelectedIndex = 0
                m_form.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1

                '割区分コントロールセット関数
                m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = False
                ' The discount group is locked on its first option.
                m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Checked = True

            Else
                '前月取込の一括郵便番号No印刷が処理ボタン一括セットの場合、制御を行う
                '入力制御以外は活性制御のみ行う
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True AndAlso m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True Then
                    ' The weight option group is re-enabled only when both the first security
                    ' option and the first category option are checked. In any other case its
                    ' Enabled state is left as it was.
                    m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_021.Lbl_Jyuryo_sbt.Enabled = True
                End If

                Dim drUsrLinMst As DataRow = Nothing
                ' FindByPrimaryKey is called without arguments. When it returns no row, both
                ' mail-notice groups keep their current state, and panel 041's YuMailMatomeMode is
                ' not updated on this path.
                drUsrLinMst = T070UsrLinMst.FindByPrimaryKey()
                '届け先の到着便コントロールセット関数
                If Not drUsrLinMst Is Nothing Then
                    ' Each mail-notice group follows the same order. A master value of "0"
                    ' disables the group and forces option 0. Otherwise, a checked
                    ' rdoTodoke_kyokudomemail_kbn1 does the same. Otherwise the group is enabled
                    ' and its current choice is kept.
                    If DBHelper.GetString(drUsrLinMst.Item("haitatsumail_kbn")) = "0" Then

                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_haitatsumail_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Checked = True
                    ElseIf m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_kyokudomemail_kbn1.Checked Then
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_haitatsumail_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Checked = True
                    Else
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_haitatsumail_kbn.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_haitatsumail_kbn1.Enabled = True
                    End If
                    If DBHelper.GetString(drUsrLinMst.Item("saihaitatsumail_kbn")) = "0" Then
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_saihaitatsumail_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Checked = True
                    ElseIf m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_kyokudomemail_kbn1.Checked Then
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_saihaitatsumail_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Checked = True
                    Else
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_saihaitatsumail_kbn.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_041.rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                    End If
                    '一括郵便番号No印刷設定
                    m_form.Ucl420107H02P01V01_Value_041.YuMailMatomeMode = YuMailMatomeMode
                End If
                '空港利用コントロールセット関数
                ' 空港利用以外の制御を行う（印刷演算子制御の制御含む）
                If print_no_enabled Then
                    ' Panel 131 follows the print-number combo's enabled state as read at the
                    ' start. Values are not changed in either case.
                    m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = False
                End If

                '概要利用コントロールセット関数
                ' 概要利用以外の制御を行う
                m_form.Ucl420107H02P01V01_Value_07_021.lblNote.Enabled = True
                ' The attribute controls are re-enabled but not re-checked. Values cleared by an
                ' earlier bulk-mode pass stay cleared.
                m_form.Ucl420107H02P01V01_Value_07_021.chkWaremono_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblWaremono_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.chkNamamono_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblNamamono_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.chkBinrui_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblBinrui_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.chkSakasama_ng_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblSakasama_ng_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.chkShitadumi_ng_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblShitadumi_ng_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.cmbSize_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.lblSize_kbn.Enabled = True
                '2019/9/10 change 冒頭でチェック実施
                If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked Then

                    '重量ボタンが押下されてる状態のときは郵便・小包がdisable
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                    ' With the second weight option checked, all three category options are
                    ' disabled. Otherwise options 0 and 1 are enabled, and option 2 is enabled
                    ' unless the third security option is checked.
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

                Else

                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = True

                    'JIRA_No.1432 Start 2020/02/17
                    ' 速達行政記入があれば重量率行政選択不可
                    '2019.8.05 Add JIRA No.740
                    If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                    Else
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True

                    End If


                End If
                'JIRA_No.1432 End 2020/02/17
                '業務フラグ判定
                If Z01I01V01.Configuration.SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                    '普内不使用の場合、重量率行政選択不可
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

                End If
                ' The label is enabled even when all three options are disabled.
                m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True

                'JIRA_No.1413 Start 2020/2/19
                If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Value = True Then
                    ' The size list is chosen by which option is selected, not by which is
                    ' enabled. Option 1 gives YUBIAN_KANYI and option 2 gives YUPACK_SYOSEI.
                    ' Anything else, such as option 0, gives YUPACK_KANYI.
                    m_form.Ucl420107H02P01V01_Value_07_021.setSize(YUBIAN_KANYI)
                ElseIf m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Value = True Then
                    m_form.Ucl420107H02P01V01_Value_07_021.setSize(YUPACK_SYOSEI)
                Else
                    m_form.Ucl420107H02P01V01_Value_07_021.setSize(YUPACK_KANYI)

                End If
                'JIRA_No.1413 End 2020/2/19

                '25.02.26 CHG START
                If DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1 Then
                    '25.02.26 CHG  END
                    m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
                Else
                    ' The count field is disabled when tempData.Head.yuso_kosu_eda_no converts to
                    ' 2 or more; 0 or 1 leaves it editable. The test reads the class's tempData,
                    ' not the data taken from the form at the top of this method.
                    m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False
                End If
                m_form.Ucl420107H02P01V01_Value_07_021.lblYuso_kosu.Enabled = True

                '配達指定・時間帯コントロールセット関数
                ' 配達指定以外の制御を行う
                m_form.Ucl420107H02P01V01_Value_081.lblHaitatsushitei_ymd.Enabled = True
                ' Panel 081 is re-enabled, but values reset by an earlier bulk-mode pass are not
                ' restored.
                m_form.Ucl420107H02P01V01_Value_081.txtHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.btnHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.lblTomeoki_kikan.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.cmbTomeoki_kikan.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.Label6.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.lblHaitatsushitei_zon_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.cmbHaitatsushitei_zon_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.LabelEx1.Enabled = True
                m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Visible = True

                '任意おりかえしサービス・割区分
                '割区分項目の制御処理は倍数設定エリアのサブルーチンに記載する
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked Then
                    ' The discount group is disabled while rdoChaku_sbt is checked and enabled
                    ' otherwise. Unlike the bulk branch, its checked option is not touched here.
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
            End If
            '一括郵便番号No印刷設定
            m_YuMailMatomeMode = YuMailMatomeMode
        End If
    End Sub
    ''' <summary>
    ''' 届け先グループcd活性化時の制御処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetTodokeGroup()
        '取込一覧項番3 届け先グループコード
        '------------------------------------------------------------------
        ' 活性制御 説明
        '届け先グループコード
        '　▢1.活性時、▢2.へ
        '　▢2.非活性時、全データを空欄で登録
        '------------------------------------------------------------------
        '届け先グループコード 1.（通常はこちら）
        ' 活性制御 説明
        '全ての項番
        '　▢1.活性時、▢2.非活性時と同じ
        '　▢2.非活性時、全ての項番を非活性
        '【割区分】任意おりかえしサービスの分類方法
        '　▢1.任意おりかえしサービス：一葉で使う全てのm用紙にかけたい場合、▢2.へ
        '　▢2.任意おりかえしサービス：注数によって、お客様自身で荷を割る場合、▢0.へ（基本はこちら）

        '取込一覧項番3 届け先グループコードが、活性中ならば
        If m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Enabled Then
            ' Nothing happens while the group code box is disabled. When it is enabled, the code's
            ' text decides between the two SetControls calls.
            If (m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty) Then
                '対象項番にデータを入れて登録
                '項番4に入れるべきNOが記載されている。
                '項番4.届け先グループの活性状態を見て対応
                m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Text = String.Empty
                ' An empty code clears the group name and calls SetControls(True) on panel 041.
                ' SetPrintNoCheck(True) then bypasses the mode-change test, so the mail-notice
                ' locks and all other control states are rebuilt after SetControls(True) has run.
                ' A non-empty code only calls SetControls(False).
                m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
                '23.11.13 ADD START（Jira①718-①727）
                SetPrintNoCheck(True)
                '23.11.13 ADD  END（Jira①718-①727）
            Else
                '非活性中ならば
                '取込一覧項番4 届け先コードの制御を行う
                '0 ＝ 届け先(union)コードをそのまま印字
                m_form.Ucl420107H02P01V01_Value_041.SetControls(False)

            End If
        End If
    End Sub

    '===============================================================================================================================
    '   機能     : データの追加処理
    '　 返り値   : 正常(True),失敗(False)
    '   機能説明 : 追加処理データの準備を行いSQLへ渡す
    '===============================================================================================================================
    Public Overloads Function InsertData() As Boolean

        ' The result starts as False, and only the insert overload and the work-table write can
        ' set it to True.
        Dim blnRtn As Boolean = False
        GetData(tempData, 1)       ' 処理データの作成
        ' The overload that takes the data performs the insert. Because the later step uses
        ' AndAlso, a failed insert skips the work-table write entirely.
        blnRtn = InsertData(tempData)

        ' A count of 2 or more also writes the forwarding-label work table. blnRtn stays True
        ' only when both the insert and that write succeed.
        If DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            '20240625 UPD CHANGE START（流改）Jira⑩1097
            '送り状関連テーブルへの登録作成
            blnRtn = blnRtn AndAlso UpdateT070WrkTblFwdDat()
            '20240625 UPD CHANGE END（流改）Jira⑩1097
        End If
        ' The saved count is normalized through GetInt, and "0" becomes an empty string. For
        ' example, "3" is stored as "3". UpdateData compares against this field. It is set, and
        ' compareRow refreshed, whether or not the save succeeded.
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString
        If yuso_kosu = "0" Then yuso_kosu = ""
        ' compareRow is refreshed in mode 2 after the save.
        GetData(compareRow, 2)

        Return blnRtn
    End Function

    Public Overloads Function UpdateData() As Boolean

        ' The result stays False unless one of the update paths below sets it.
        Dim blnRtn As Boolean = False

        GetData(tempData, 1)       ' 処理データの作成
        ' A changed count is compared as text against the normalized yuso_kosu. For example, a
        ' stored "3" with a form count of "3" updates only the record keyed by stKeys, while "5"
        ' asks for confirmation. On OK, the records sharing the package are updated, and the merge
        ' write to the work table runs only if that succeeds. On Cancel, the method returns False
        ' at once, leaving yuso_kosu and compareRow untouched.
        If tempData.Head.yuso_kosu <> yuso_kosu Then
            '処理対象外の(同一梱包番号の)データを更新
            If MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                '確認メッセージ「OK」選択時
                '送り状枝番毎、頭の送り状データの（軽量承諾有無区分、小包コード）更新
                blnRtn = UpdateData(tempData)
                '送り状関連テーブルへの更新
                blnRtn = blnRtn AndAlso UpdateT070WrkTblFwdDatForMerge(tempData)
            Else
                '確認メッセージ「キャンセル」選択時
                Return False
            End If
        Else
            '対象データのみを更新
            ''20240625 UPD CHANGE START（流改）Jira⑩1097
            blnRtn = UpdateData(stKeys.kanri_no, stKeys.meisai_no, stKeys.meisai_eda_no, tempData)
            ''20240625 UPD CHANGE END（流改）Jira⑩1097
        End If
        ' The same normalization as in InsertData is applied. Only the Cancel exit skips this step
        ' and the compareRow refresh that follows.
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString
        If yuso_kosu = "0" Then yuso_kosu = "" ' 2010/09/15 Add
        GetData(compareRow, 2)

        Return blnRtn
    End Function

End Class
