Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    ''' <summary>
    ''' 指定場所チェック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShiteibasyoCheck()

        ' When m_Conveni is True, the request is always turned off and locked, regardless of
        ' payment type. See the Else branch below.
        If m_Conveni = False Then

            ' Every member written with a leading dot belongs to the Ucl420107H02P01V01_Value_081
            ' panel, and the other panels are reached through m_form by full name. The method
            ' works in two passes. The first sets the flag and its detail combos from the payment
            ' radio buttons. The second reads the flag as the first pass left it, then locks or
            ' unlocks the options that conflict with a location request.
            With m_form.Ucl420107H02P01V01_Value_081


                ' Only rdoMoto_sbt lets the user switch the request flag. The detail combos
                ' follow the flag's current state.
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked Then

                    ' With rdoMoto_sbt the flag's label and checkbox are enabled, but the checkbox
                    ' keeps the checked state the user gave it, and the inner If decides the
                    ' detail combos from that state.
                    .lblShiteibasyo_Flg.Enabled = True
                    .chkShiteibasyo_Flg.Enabled = True

                    If .chkShiteibasyo_Flg.Checked Then

                        .cmbShiteibasyo_kibou1.Enabled = True
                        .lblShiteibasyo_kibou1.Enabled = True
                        .cmbShiteibasyo_kibou2.Enabled = True
                        .lblShiteibasyo_kibou2.Enabled = True
                        .cmbShiteibasyo_chime.Enabled = True
                        .lblShiteibasyo_chime.Enabled = True

                        ' If no chime option is chosen, the first one is picked so an enabled
                        ' request always has a value. The combo box must hold at least one
                        ' item, or setting index 0 throws ArgumentOutOfRangeException.
                        If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                            .cmbShiteibasyo_chime.SelectedIndex = 0
                        End If

                    Else

                        ' With the flag off, the detail selections are cleared so values from
                        ' an earlier check are not kept while disabled.
                        .lblShiteibasyo_kibou1.Enabled = False
                        .cmbShiteibasyo_kibou1.Enabled = False
                        ' Setting SelectedIndex or Checked from code raises the usual
                        ' SelectedIndexChanged and CheckedChanged events, so any handlers attached
                        ' to these controls also run while this method executes.
                        .cmbShiteibasyo_kibou1.SelectedIndex = -1
                        .lblShiteibasyo_kibou2.Enabled = False
                        .cmbShiteibasyo_kibou2.Enabled = False
                        .cmbShiteibasyo_kibou2.SelectedIndex = -1
                        .lblShiteibasyo_chime.Enabled = False
                        .cmbShiteibasyo_chime.Enabled = False
                        .cmbShiteibasyo_chime.SelectedIndex = -1

                    End If

                ElseIf m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked _
                Or m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked Then

                    ' The flag is unchecked before its controls are disabled, so a disabled
                    ' checkbox never stays checked.
                    .chkShiteibasyo_Flg.Checked = False
                    .lblShiteibasyo_Flg.Enabled = False
                    .chkShiteibasyo_Flg.Enabled = False

                    ' These are the same three label and combo pairs that the flag-off case
                    ' disables and clears, so no request detail survives rdoChaku_sbt or
                    ' rdoDaibiki_sbt. If none of rdoMoto_sbt, rdoChaku_sbt or rdoDaibiki_sbt is
                    ' checked, neither branch runs and the panel keeps its current state.
                    .lblShiteibasyo_kibou1.Enabled = False
                    .cmbShiteibasyo_kibou1.Enabled = False
                    .cmbShiteibasyo_kibou1.SelectedIndex = -1
                    .lblShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_kibou2.SelectedIndex = -1
                    .lblShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.SelectedIndex = -1

                End If

                ' The flag is read again here, after the first pass may have cleared it. With
                ' rdoMoto_sbt and the flag checked, the detail combos are enabled and the
                ' conflicting options are locked. With rdoChaku_sbt the first pass has just
                ' unchecked the flag, so the Else branch below runs and unlocks them.
                If .chkShiteibasyo_Flg.Checked Then

                    If m_form.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked Then

                        ' These lines enable the detail combos again and apply the same chime
                        ' fallback as the first pass, so the location controls are active whenever
                        ' this branch runs.
                        .cmbShiteibasyo_kibou1.Enabled = True
                        .lblShiteibasyo_kibou1.Enabled = True
                        .cmbShiteibasyo_kibou2.Enabled = True
                        .lblShiteibasyo_kibou2.Enabled = True
                        .cmbShiteibasyo_chime.Enabled = True
                        .lblShiteibasyo_chime.Enabled = True

                        If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                            .cmbShiteibasyo_chime.SelectedIndex = 0
                        End If

                        ' A delivery-location request excludes a delivery zone. The selection
                        ' is cleared as well as disabled, so no hidden zone value remains.
                        .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                        .cmbHaitatsushitei_zon_kbn.Enabled = False
                        .lblHaitatsushitei_zon_kbn.Enabled = False

                        ' Option 0 is checked before the group is disabled, so a locked group
                        ' never keeps a different earlier choice.
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = False

                        m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked = False
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = False

                        ' Option 0 is checked first so the locked group holds its default
                        ' rather than the last user choice.
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

                        ' The Kukoriyo_kbn group is returned to option 0 and locked like the other
                        ' radio groups, although here its label is disabled before the option is
                        ' checked.
                        m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = False

                        ' Combos are cleared with SelectedIndex -1 and text boxes with
                        ' String.Empty as they are disabled, so no Value_131 input keeps a value
                        ' while a location request is set. The Else branch later enables most of
                        ' them again but does not restore what was cleared here.
                        m_form.Ucl420107H02P01V01_Value_131.lblKuko_delvrydaynumutlmapIds.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex = -1
                        m_form.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.lblRiyobin_nm.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.txtRiyobin_nm.Text = String.Empty
                        ' txtRiyobin_nm, cmbKuko_delvrydaynumutlmapIds and their labels are
                        ' disabled here, but the Else branch below does not enable them again, so
                        ' they keep whatever Enabled state other code gives them.
                        m_form.Ucl420107H02P01V01_Value_131.txtRiyobin_nm.Enabled = False

                        m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndex = -1
                        m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text = String.Empty
                        m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = False
                        ' The buttons beside txtPlay_ymd and txtFukurosyuka_ymd are disabled
                        ' together with their text boxes, so neither field can be changed through
                        ' them while locked.
                        m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedIndex = -1
                        m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Text = String.Empty
                        m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text = String.Empty
                        m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = False

                    ElseIf m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked _
                    Or m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked Then

                        ' This applies the first pass's reset for rdoChaku_sbt and rdoDaibiki_sbt,
                        ' clearing the flag and every detail selection if the flag is still
                        ' checked at this point.
                        .chkShiteibasyo_Flg.Checked = False
                        .lblShiteibasyo_Flg.Enabled = False
                        .chkShiteibasyo_Flg.Enabled = False

                        .lblShiteibasyo_kibou1.Enabled = False
                        .cmbShiteibasyo_kibou1.Enabled = False
                        .cmbShiteibasyo_kibou1.SelectedIndex = -1
                        .lblShiteibasyo_kibou2.Enabled = False
                        .cmbShiteibasyo_kibou2.Enabled = False
                        .cmbShiteibasyo_kibou2.SelectedIndex = -1
                        .lblShiteibasyo_chime.Enabled = False
                        .cmbShiteibasyo_chime.Enabled = False
                        .cmbShiteibasyo_chime.SelectedIndex = -1

                    End If

                Else

                    ' Only the chime selection is reset here. kibou1 and kibou2 are disabled
                    ' but keep their SelectedIndex.
                    .chkShiteibasyo_Flg.Checked = False
                    ' This branch runs whenever the flag is unchecked after the first pass,
                    ' whatever the payment type. Choosing rdoChaku_sbt or rdoDaibiki_sbt therefore
                    ' also unlocks the options the location branch locked.
                    .cmbShiteibasyo_kibou1.Enabled = False
                    .lblShiteibasyo_kibou1.Enabled = False
                    .cmbShiteibasyo_kibou2.Enabled = False
                    .lblShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_chime.Enabled = False
                    .lblShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.SelectedIndex = -1

                    ' The zone combo is enabled again but keeps its current selection. If a
                    ' location request cleared it earlier, it stays empty until the user picks a
                    ' zone.
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                    .lblHaitatsushitei_zon_kbn.Enabled = True

                    ' Only Enabled is restored here. If the location branch unchecked the
                    ' checkbox, it stays unchecked.
                    m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = True

                    ' Registered mail and special handling can be chosen only with
                    ' rdo_Jyuryo_sbt0. Otherwise both are forced back to option 0 and locked.
                    If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.Checked Then

                        ' The groups are only unlocked. The option already checked in each group
                        ' stays as it is, including the option 0 forced by an earlier lock.
                        m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = True

                        ' rdoHorei_sbt0 and rdoHorei_sbt1 are always unlocked in this branch.
                        ' rdoHorei_sbt2 depends on FrzUtlPbyFlg below, and the check at the end of
                        ' the method can lock it again.
                        m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = True
                        ' When FrzUtlPbyFlg is "0", rdoHorei_sbt2 stays disabled even with
                        ' rdo_Jyuryo_sbt0 checked. Any other value, including an empty string,
                        ' enables it.
                        If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                            ' The test is an exact string comparison, so values such as "00" or "
                            ' 0" take the Else branch and enable the option.
                            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                        Else
                            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True
                        End If
                    Else

                        ' Without rdo_Jyuryo_sbt0, both groups are returned to option 0 before
                        ' they are disabled.
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = False

                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                    End If

                    ' The Kukoriyo_kbn group and the Leisure_kbn, Play, Club_honsu and
                    ' Fukurosyuka_ymd inputs are enabled with whatever values they hold. Text
                    ' emptied in the location branch stays empty, and the radio group stays on
                    ' option 0 until the user changes it.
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

                End If

                ' This runs after both passes, so it overrides the FrzUtlPbyFlg result. For
                ' example, with FrzUtlPbyFlg "1" and rdoKakitome_security_sbt2 checked, the Else
                ' branch enables rdoHorei_sbt2 and this line disables it again. It changes only
                ' Enabled, so an rdoHorei_sbt2 that is already checked stays checked.
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                End If

            End With

        Else

            ' m_Conveni path: the flag and all detail selections are cleared and locked, and
            ' nothing else on the form changes.
            With m_form.Ucl420107H02P01V01_Value_081

                ' The flag is unchecked before its controls are disabled, in the same order the
                ' other reset paths use, so the locked checkbox never shows as checked.
                .chkShiteibasyo_Flg.Checked = False

                .lblShiteibasyo_Flg.Enabled = False
                .chkShiteibasyo_Flg.Enabled = False
                .lblShiteibasyo_kibou1.Enabled = False
                .cmbShiteibasyo_kibou1.Enabled = False
                .cmbShiteibasyo_kibou1.SelectedIndex = -1
                .lblShiteibasyo_kibou2.Enabled = False
                .cmbShiteibasyo_kibou2.Enabled = False
                .cmbShiteibasyo_kibou2.SelectedIndex = -1
                .lblShiteibasyo_chime.Enabled = False
                .cmbShiteibasyo_chime.Enabled = False
                .cmbShiteibasyo_chime.SelectedIndex = -1

            End With

        End If

    End Sub



#Region "内部処理"

    ''' <summary>
    ''' 明細のキー情報
    ''' </summary>
    ''' <remarks></remarks>
    Protected Structure stKey

        ''' <summary>管理ＮＯ</summary>
        Dim kanri_no As String

        ''' <summary>明細番号</summary>
        Dim meisai_no As String

        ''' <summary>明細枝番号</summary>
        Dim meisai_eda_no As String

    End Structure

#End Region


End Class
