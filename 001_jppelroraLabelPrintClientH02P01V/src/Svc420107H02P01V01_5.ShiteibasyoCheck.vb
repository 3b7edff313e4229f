' Sets which controls on the form are enabled, checked or cleared, based on the specified-place
' check box and the choices made on other panels. ShiteibasyoCheck reads the form through m_form
' and the shared m_Conveni flag. It writes back into the specified-place panel and into the
' Value_02_021, Value_041, Value_07_021 and Value_131 panels. When m_Conveni is True, only the
' specified-place controls are switched off. Otherwise a first pass uses the rdoMoto_sbt,
' rdoChaku_sbt and rdoDaibiki_sbt radios to decide whether the check box may be used. A second
' pass uses the box's resulting state to lock options or open them again, and a last FAX check
' runs after all enabling so that its disabling wins.
Imports jp.pelrora.LabelPrintClient.H02P01V01.UiLogic.Binder
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Logging
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions
Imports jp.pelrora.LabelPrintClient.Z02I01V01.DataAcessObject
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Entity
Imports jp.pelrora.LabelPrintClient.H02P01V01.UiLogic
Imports jp.pelrora.LabelPrintClient.H02P01V01.Entity
Imports jp.pelrora.LabelPrintClient.H02P01V01.DataAccessObject
Imports jp.pelrora.LabelPrintClient.H02P01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.M11P01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Enum
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Logic.Common
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Message

Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

    ''' <summary>
    ''' 指定場所チェック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShiteibasyoCheck()

        ' jouhou is the panel that holds the specified-place check box, the kibou1 and kibou2
        ' combos and the chime combo. Several branches below set these same controls, so their
        ' states stay consistent only if every branch is changed together.
        Dim jouhou As ucl420107H02P01V01_Value_08 = m_form.Ucl420107H02P01V01_Value_081
        ' When m_Conveni is True, the final Else disables and clears the specified-place controls
        ' and leaves every other panel untouched.
        If m_Conveni = False Then
            ' The first pass decides whether the check box itself is usable, and only rdoMoto_sbt
            ' enables it. If none of rdoMoto_sbt, rdoChaku_sbt or rdoDaibiki_sbt is checked, this
            ' pass changes nothing and the controls keep their previous state.
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked = True Then
                jouhou.lblShiteibasyo_Flg.Enabled = True
                jouhou.chkShiteibasyo_Flg.Enabled = True
                ' With the box ticked, the three combos become editable. With it clear, they are
                ' disabled and emptied, so unticking discards any earlier choices in kibou1,
                ' kibou2 and chime.
                If jouhou.chkShiteibasyo_Flg.Checked = True Then
                    jouhou.cmbShiteibasyo_kibou1.Enabled = True
                    jouhou.lblShiteibasyo_kibou1.Enabled = True
                    jouhou.cmbShiteibasyo_kibou2.Enabled = True
                    jouhou.lblShiteibasyo_kibou2.Enabled = True
                    jouhou.cmbShiteibasyo_chime.Enabled = True
                    jouhou.lblShiteibasyo_chime.Enabled = True
                    '指定場所Disableの時
                    If jouhou.cmbShiteibasyo_chime.SelectedIndex = -1 Then
                        ' Index 0 gives chime a default when it becomes editable. This assignment
                        ' needs the combo to hold at least one item, because WinForms throws
                        ' ArgumentOutOfRangeException for an index past the end of the list.
                        jouhou.cmbShiteibasyo_chime.SelectedIndex = 0
                    End If
                Else
                    ' Changing Checked or SelectedIndex raises the controls' change events, so any
                    ' handlers attached to them run partway through this method.
                    jouhou.lblShiteibasyo_kibou1.Enabled = False
                    jouhou.cmbShiteibasyo_kibou1.Enabled = False
                    jouhou.cmbShiteibasyo_kibou1.SelectedIndex = -1
                    jouhou.lblShiteibasyo_kibou2.Enabled = False
                    jouhou.cmbShiteibasyo_kibou2.Enabled = False
                    jouhou.cmbShiteibasyo_kibou2.SelectedIndex = -1
                    jouhou.lblShiteibasyo_chime.Enabled = False
                    jouhou.cmbShiteibasyo_chime.Enabled = False
                    jouhou.cmbShiteibasyo_chime.SelectedIndex = -1
                End If
            ElseIf (m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked = True) Or (m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked = True) Then
                '※着指定のときは、チェックボックスOFF(Disable)
                '※代引のときは、チェックボックスOFF(Disable)
                jouhou.chkShiteibasyo_Flg.Checked = False
                ' The box is unticked before the second pass reads chkShiteibasyo_Flg, so for
                ' rdoChaku_sbt or rdoDaibiki_sbt the second pass takes its unticked Else branch.
                jouhou.lblShiteibasyo_Flg.Enabled = False
                jouhou.chkShiteibasyo_Flg.Enabled = False
                jouhou.lblShiteibasyo_kibou1.Enabled = False
                jouhou.cmbShiteibasyo_kibou1.Enabled = False
                jouhou.cmbShiteibasyo_kibou1.SelectedIndex = -1
                jouhou.lblShiteibasyo_kibou2.Enabled = False
                jouhou.cmbShiteibasyo_kibou2.Enabled = False
                jouhou.cmbShiteibasyo_kibou2.SelectedIndex = -1
                jouhou.lblShiteibasyo_chime.Enabled = False
                jouhou.cmbShiteibasyo_chime.Enabled = False
                jouhou.cmbShiteibasyo_chime.SelectedIndex = -1
            End If

            '指定場所チェックボックスONの場合
            If jouhou.chkShiteibasyo_Flg.Checked = True Then
                ' For a ticked box with rdoMoto_sbt, the second pass repeats the enabling from the
                ' first pass. It then locks each option listed below, resetting it to its first
                ' radio choice or to blank.
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoMoto_sbt.Checked = True Then
                    jouhou.cmbShiteibasyo_kibou1.Enabled = True
                    jouhou.lblShiteibasyo_kibou1.Enabled = True
                    jouhou.cmbShiteibasyo_kibou2.Enabled = True
                    jouhou.lblShiteibasyo_kibou2.Enabled = True
                    jouhou.cmbShiteibasyo_chime.Enabled = True
                    jouhou.lblShiteibasyo_chime.Enabled = True
                    '指定場所Disableの時
                    If jouhou.cmbShiteibasyo_chime.SelectedIndex = -1 Then
                        jouhou.cmbShiteibasyo_chime.SelectedIndex = 0
                    End If
                    '配達指定時間帯区分をブランクで固定
                    jouhou.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                    ' The time-zone combo is blanked first and then disabled, so a locked combo
                    ' never shows an old selection.
                    jouhou.cmbHaitatsushitei_zon_kbn.Enabled = False
                    jouhou.lblHaitatsushitei_zon_kbn.Enabled = False
                    '書留特殊取扱到達確認をデフォルトの其の跡(Disable)
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True
                    ' Checking sbt0 leaves the Kakitome security group on its default choice, and
                    ' with the usual radio grouping sbt2 ends up unchecked.
                    m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = False

                    '【書留を押不】　デフォルト・Disable
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked = False
                    m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = False
                    '保冷　デフォルト・Disable

                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                    ' rdoHorei_sbt0 is forced on and all three Horei choices are locked, including
                    ' sbt2, which the unticked branch instead gates on FrzUtlPbyFlg.
                    m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

                    '局留 【予約・預かり区分】　デフォルト・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = False
                    ' The Value_131 fields are reset one group at a time: the radio group goes
                    ' back to kbn0, combos to index -1 and text boxes to String.Empty, and each
                    ' date button is disabled with its text box.
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Checked = True
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = False


                    '【投函予定日】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblKuko_delvrydaynumutlmapIds.Enabled = False
                    ' cmbKuko_delvrydaynumutlmapIds and txtRiyobin_nm are disabled here, but the
                    ' unticked branch of this method does not enable them again.
                    m_form.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.SelectedIndex = -1
                    m_form.Ucl420107H02P01V01_Value_131.cmbKuko_delvrydaynumutlmapIds.Enabled = False

                    '【預かり名】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblRiyobin_nm.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtRiyobin_nm.Text = String.Empty
                    m_form.Ucl420107H02P01V01_Value_131.txtRiyobin_nm.Enabled = False
                    '【レジャー区分】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.SelectedIndex = -1
                    m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = False
                    '【利用日付】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Text = String.Empty
                    m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = False
                    '【利用時間】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.SelectedIndex = -1
                    '【利用人数】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Text = String.Empty
                    m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = False
                    '【ふくろ出荷日】 デフォルト・ブランク ・Disable
                    m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Text = String.Empty
                    m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = False

                ElseIf (m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked = True) Or (m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked = True) Then
                    ' For rdoChaku_sbt or rdoDaibiki_sbt, the same full reset as the first pass is
                    ' applied: the box is unticked and locked, and all three combos are emptied.
                    jouhou.chkShiteibasyo_Flg.Checked = False
                    jouhou.lblShiteibasyo_Flg.Enabled = False
                    jouhou.chkShiteibasyo_Flg.Enabled = False
                    jouhou.lblShiteibasyo_kibou1.Enabled = False
                    jouhou.cmbShiteibasyo_kibou1.Enabled = False
                    jouhou.cmbShiteibasyo_kibou1.SelectedIndex = -1
                    jouhou.lblShiteibasyo_kibou2.Enabled = False
                    jouhou.cmbShiteibasyo_kibou2.Enabled = False
                    jouhou.cmbShiteibasyo_kibou2.SelectedIndex = -1
                    jouhou.lblShiteibasyo_chime.Enabled = False
                    jouhou.cmbShiteibasyo_chime.Enabled = False
                    jouhou.cmbShiteibasyo_chime.SelectedIndex = -1

                End If
            Else
                ' For an unticked box, the three combos are disabled and chime is blanked, and the
                ' options locked by the ticked path are opened again. Here kibou1 and kibou2 are
                ' cleared only by the first pass, which clears them for rdoMoto_sbt, rdoChaku_sbt
                ' and rdoDaibiki_sbt.
                jouhou.chkShiteibasyo_Flg.Checked = False
                jouhou.cmbShiteibasyo_kibou1.Enabled = False
                jouhou.lblShiteibasyo_kibou1.Enabled = False
                jouhou.cmbShiteibasyo_kibou2.Enabled = False
                jouhou.lblShiteibasyo_kibou2.Enabled = False
                jouhou.cmbShiteibasyo_chime.Enabled = False
                jouhou.lblShiteibasyo_chime.Enabled = False
                jouhou.cmbShiteibasyo_chime.SelectedIndex = -1
                '配達指定時間帯区分　Enable
                jouhou.cmbHaitatsushitei_zon_kbn.Enabled = True
                ' Only Enabled is restored here, so selections that the ticked path blanked stay
                ' blank until the user picks again.
                jouhou.lblHaitatsushitei_zon_kbn.Enabled = True
                '【書留を押不】　Enable
                m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = True
                ' rdo_Jyuryo_sbt0 decides whether the Kakitome security and Horei groups are
                ' opened. Any other state forces both groups to sbt0 and locks them, as the ticked
                ' path does.
                If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt0.Checked = True Then
                    '書留特殊取扱.到達確認　Enableされる
                    m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = True
                    '保冷　Enableされる
                    m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = True
                    ' rdoHorei_sbt2 is disabled only when FrzUtlPbyFlg equals the string "0". Any
                    ' other value, such as "1", enables it. The FAX check at the end of the method
                    ' can still disable it afterwards, so that check must stay after this one.
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                    Else
                        m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True
                    End If

                Else
                    ' Forcing sbt0 here means that, with the usual radio grouping, sbt2 is no
                    ' longer checked, so the later FAX check does not disable Horei sbt2 in this
                    ' case.
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True
                    m_form.Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Enabled = False

                    ' The Horei group is reset to sbt0 and fully locked, matching what the ticked
                    ' path does.
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True
                    m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                End If

                '局留関連項目　Enable
                '【予約・預かり区分】　Enable
                m_form.Ucl420107H02P01V01_Value_131.lblKukoriyo_kbn.Enabled = True
                ' The Value_131 fields are opened regardless of rdo_Jyuryo_sbt0. rdoKukoriyo_kbn0
                ' keeps whatever check it already has, because only Enabled is changed.
                m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn0.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.rdoKukoriyo_kbn1.Enabled = True

                '【レジャー区分】
                m_form.Ucl420107H02P01V01_Value_131.lblLeisure_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.cmbLeisure_kbn.Enabled = True

                '【利用日付】
                m_form.Ucl420107H02P01V01_Value_131.lblPlay_ymd.Enabled = True
                ' Each date text box is enabled together with its picker button, so the two stay
                ' in step.
                m_form.Ucl420107H02P01V01_Value_131.txtPlay_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.btnPlay_ymd.Enabled = True
                '【利用時間】
                m_form.Ucl420107H02P01V01_Value_131.lblPlay_hh.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.cmbPlay_hh.Enabled = True
                '【利用人数】
                m_form.Ucl420107H02P01V01_Value_131.lblClub_honsu.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.txtClub_honsu.Enabled = True

                '【ふくろ出荷日】
                m_form.Ucl420107H02P01V01_Value_131.lblFukurosyuka_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.txtFukurosyuka_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_131.btnFukurosyuka_ymd.Enabled = True

            End If

            '書留特殊取扱.到達確認をFAX-手の場合
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked = True Then

                '【保冷】:Choice disabled
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

            End If

        Else
            '指定場所チェックボックス
            jouhou.chkShiteibasyo_Flg.Checked = False
            ' With m_Conveni True, the specified-place group is switched off and emptied, the same
            ' reset as for rdoChaku_sbt or rdoDaibiki_sbt. The time-zone combo and the other
            ' panels keep their current state.
            jouhou.lblShiteibasyo_Flg.Enabled = False
            jouhou.chkShiteibasyo_Flg.Enabled = False
            jouhou.lblShiteibasyo_kibou1.Enabled = False
            jouhou.cmbShiteibasyo_kibou1.Enabled = False
            jouhou.cmbShiteibasyo_kibou1.SelectedIndex = -1
            jouhou.lblShiteibasyo_kibou2.Enabled = False
            jouhou.cmbShiteibasyo_kibou2.Enabled = False
            jouhou.cmbShiteibasyo_kibou2.SelectedIndex = -1
            jouhou.lblShiteibasyo_chime.Enabled = False
            jouhou.cmbShiteibasyo_chime.Enabled = False
            jouhou.cmbShiteibasyo_chime.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Bundles three string values into one value-type key. Its public fields start as Nothing, and
    ''' as a Protected type it can be used only by this class and its subclasses.
    ''' </summary>
    Protected Structure stKey
        Public kanri_no As String
        Public meisai_no As String
        Public meisai_eda_no As String
    End Structure

End Class
