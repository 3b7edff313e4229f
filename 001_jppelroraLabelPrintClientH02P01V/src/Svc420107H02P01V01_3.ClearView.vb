' Resets and re-enables the label-entry screen held in m_form at three strengths: a full clear, a
' clear between entries in continuous registration, and a clear for login. Template settings read
' through EntTemplate.SelectSettingData decide which controls are enabled. SetTemplateSetting
' applies them when a template is chosen, and ClearContinuousView reloads them for the template
' still selected in cmbTemplate. After the generic enable passes, fixed sets of labels, buttons
' and amount fields on the sub-panels are switched back on by hand. Panels 031, 141 and 151 are
' cleared through their own ClearView, apart from the pass over m_form.Controls.
Option Explicit On
Imports jp.pelrora.Common.Util
Imports jp.pelrora.Cls420107Z02I01V01

Imports jp.pelrora.Common.Database
Imports jp.pelrora.Common.Diagnostics
Imports jp.pelrora.Common.Message
Imports jp.pelrora.Common.Exceptions
Imports jp.pelrora.Common.ScreenIO

Imports jp.pelrora.LabelPrintClient.Z02I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.Common.Kensaku
Imports System.Data.SqlClient

Imports jp.pelrora.LabelPrintClient.H02P01V01.Const.Mst_Name_Const
Imports jp.pelrora.LabelPrintClient.H02P01V01.Const.UpdateFlgConst
Imports jp.pelrora.LabelPrintClient.M11P01V01.Util

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    '画面の参照

    ''' <summary>
    ''' テンプレート選択時の制御
    ''' </summary>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)

        ' Settings are looked up per template id. An empty table leaves the screen as it was,
        ' because every step below sits inside the row check.
        Dim tplSetting As DataTable = EntTemplate.SelectSettingData(tpl_id)

        If tplSetting.Rows.Count > 0 Then

            ' The group table built from the settings is applied first, then the enable flags,
            ' then label enabling, so later passes work on the grouping already in place.
            SetGroupPlus(m_form.Controls, InitGroupPlusTable(tplSetting))
            SetControlEnable(m_form.Controls, tplSetting)

            SetLabelEnabled(m_form.Controls)

            ''運賃計算ボタンの制御
            With m_form.Ucl420107H02P01V01_Value_091
                ' The fare calculation button and fare breakdown are set on after the template
                ' passes, so they end up enabled whatever the template flags say.
                .btnRyokinKeisan.Enabled = True

                '運賃内訳の制御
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
    ''' 画面をクリアする
    ''' </summary>
    Public Overloads Sub ClearView()
        ' Clears the controls reached through the form's collection by the Controls overload, then
        ' panel 031 through its own ClearView.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        ' Both remembered customer keys are emptied here; ClearLoginView leaves them as they are.
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        m_form.LastGoirai_kokyaku_key_cd = String.Empty

        ''[H20.10.6]
        ''********************************************************************************
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = 0
        ''********************************************************************************

        ''[H20.09.16]
        ''********************************************************************************
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        ' Panels 141 and 151 are cleared last, after the cash-on-delivery goods amount on panel
        ' 031 has been set to zero.
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
        ''********************************************************************************
    End Sub

    ''' <summary>
    ''' 画面をクリアする(連続登録用処理)
    ''' </summary>
    Public Overloads Sub ClearContinuousView()

        ' The template selection is kept, and its id is read back from SelectedValue so the
        ' settings used when it was chosen are applied again.
        Dim tpl_id As String = m_form.cmbTemplate.SelectedValue.ToString()
        Dim tplSetting As DataTable = EntTemplate.SelectSettingData(tpl_id)

        Dim print_No As T070DpcPlnTrxData
        '連続処理で内容クリアする
        m_Conveni = Nothing

        '①印刷№の選択値のデフォルト値を設定
        print_No = New T070DpcPlnTrxData
        ' The print number list is rebuilt from GetDataForPrintNo and loaded into cmbPrint_no
        ' here, so the selection check near the end sees the refreshed items.
        print_No = GetDataForPrintNo()
        SetPrintNoControl(print_No, m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no)

        ' Runs the same enable and label passes as template selection but without SetGroupPlus, so
        ' the grouping already on the screen is not rebuilt.
        SetControlEnable(m_form.Controls, tplSetting)

        SetLabelEnabled(m_form.Controls)

        ''[H20.9.7]
        ''********************************************************************************
        ''[H20.9.1]
        m_form.Ucl420107H02P01V01_Value_07_021.lblNote.Enabled = True

        ''[H20.7.9]
        ''********************************************************************************
        With m_form.Ucl420107H02P01V01_Value_081
            ' Fixed controls on panels 07_021, 081, 091, 141 and 131 are switched on by hand
            ' before the template-driven ClearContinuousView overload runs below.
            .LabelEx1.Enabled = True
            .LabelEx2.Enabled = True
        End With

        ''[H20.9.7]
        ''********************************************************************************
        With m_form.Ucl420107H02P01V01_Value_091
            ''[H20.7.9]
            ''********************************************************************************
            ''運賃計算ボタンの制御
            .btnRyokinKeisan.Enabled = True
            ''********************************************************************************

            ''[H20.9.7]
            ''********************************************************************************
            ''割引区分
            .lblWari_kbn.Enabled = True
            ''********************************************************************************

            ''[H20.10.20]
            ''**********************************************************************************
            ''運賃内訳の制御
            .Label1.Enabled = True
            .Label2.Enabled = True
            .Label3.Enabled = True
            .Label5.Enabled = True
            .Label6.Enabled = True
            .ryokin_unchin_amt.Enabled = True
            .tokushu_ryokin_amt.Enabled = True
            .unchin_total_amt.Enabled = True
            ''**********************************************************************************
        End With
        ''********************************************************************************

        ''[H20.9.16]
        ''********************************************************************************
        m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Enabled = True
        ''********************************************************************************

        ''[H20.9.9]
        ''**********************************************************************************
        With m_form.Ucl420107H02P01V01_Value_131
            ''空港利用区分
            .lblKukoriyo_kbn.Enabled = True
            ' The airport use, leisure, play date and time, club count and bag pickup date fields
            ' on panel 131 are enabled whatever the template says.
            .rdoKukoriyo_kbn0.Enabled = True
            .rdoKukoriyo_kbn1.Enabled = True

            ''余暇内容区分
            .lblLeisure_kbn.Enabled = True
            .cmbLeisure_kbn.Enabled = True

            ''プレー年月日
            .lblPlay_ymd.Enabled = True
            .txtPlay_ymd.Enabled = True
            .btnPlay_ymd.Enabled = True

            ''プレー予定時間
            .lblPlay_hh.Enabled = True
            .cmbPlay_hh.Enabled = True

            ''クラブ本数
            .lblClub_honsu.Enabled = True
            .txtClub_honsu.Enabled = True

            .lblFukurosyuka_ymd.Enabled = True
            .txtFukurosyuka_ymd.Enabled = True
            .btnFukurosyuka_ymd.Enabled = True

        End With
        ''********************************************************************************

        If tplSetting.Rows.Count > 0 Then
            ' The overload that takes the controls and settings runs only when the template has
            ' settings rows. With no rows, this step is skipped.
            ClearContinuousView(m_form.Controls, tplSetting)
        End If

        With m_form.Ucl420107H02P01V01_Value_02_021

            ' For example, with two items, SelectedIndex 0 or -1 and the combo enabled, index 1 is
            ' chosen. With any other item count, a later selection or a disabled combo, the
            ' selection is left alone.
            If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled = True Then
                .cmbPrint_no.SelectedIndex = 1
            End If

        End With

        ' Panel 141 is cleared before its group code is read, so the check below sees the text as
        ' that ClearView left it.
        m_form.Ucl420107H02P01V01_Value_141.ClearView()


        '[H21.5.29]	一時集配所が設定されていない場合、発送側を表示
        ''[H21.4.3]
        ''**********************************************************************************
        If m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
            ' A blank group code (Trim makes whitespace-only count as blank) passes True to
            ' SetControls on panel 041. The comment above says this shows the sending side. Any
            ' other code passes False.
            m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
        Else
            m_form.Ucl420107H02P01V01_Value_041.SetControls(False)
        End If
        ''**********************************************************************************
        m_form.Ucl420107H02P01V01_Value_151.ClearView()

        ' These run after every panel has been reset: SetSbtEnable with 0, then ShiteibasyoCheck
        ' last.
        SetSbtEnable(0)
        ShiteibasyoCheck()

    End Sub

    ''' <summary>
    ''' ログイン情報をクリアする
    ''' </summary>
    Public Sub ClearLoginView()

        ' Clears the same controls and panels as ClearView but leaves the remembered customer keys
        ' and the cash-on-delivery amount on panel 031 unchanged.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()

    End Sub

End Class
