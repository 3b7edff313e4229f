' Keeps the Shiteibasyo controls on panel m_form.Ucl420107H02P01V01_Value_081 in line with the
' m_Conveni field and with whichever of rdoMoto_sbt, rdoChaku_sbt or rdoDaibiki_sbt is selected on
' panel _021. When the Shiteibasyo flag is checked under rdoMoto_sbt, several controls on panels
' _021, _041 and _071 are set to fixed values and locked. When the flag is off, those controls are
' released again, and rdo_Jyuryo_sbt0 and the MemberDic.FrzUtlPbyFlg setting decide which
' Kakitome_security and Horei options are open. The method keeps no state of its own, so calling
' it again after any input changes recomputes the whole layout from the current control values.
' Setting Checked or SelectedIndex to a new value raises the usual WinForms change events, so
' handlers on these controls may run while it executes.
Partial Public Class Svc420107H02P01V01_1
    Inherits ServiceBase

#Region " デリゲート宣言 "

#End Region

#Region " 構造体宣言 "


    ''' <summary>
    ''' A composite key made of three string parts. As a structure it is copied by value on
    ''' assignment, and each field is Nothing until it is set.
    ''' </summary>
    Protected Structure stKey

        ''' <summary>管理番号</summary>
        Dim kanri_no As String
        ''' <summary>明細番号</summary>
        Dim meisai_no As String
        ''' <summary>明細枝番号</summary>
        Dim meisai_eda_no As String

    End Structure

#End Region

#Region " ローカルサービスクラス呼び出し "

#End Region

#Region " 特定入力欄累積用Arrayの定義 "

#End Region

#Region " Windowsフォーム デザイナで生成されたコード "

#End Region

#Region " フォームアクセッサの定義 "

#End Region

#Region " クラスのメンバー定義 "


#End Region

#Region " プロパティの定義 "

#End Region

#Region " コンストラクタ "

#End Region

#Region " メソッド「ファンクション」の定義 "

    ''' <summary>
    ''' Works in three passes over the current control values. The first pass decides whether the
    ''' Shiteibasyo flag can be used at all. The second applies or releases locks on other panels,
    ''' based on the flag state the first pass left. The last pass narrows the Horei options from
    ''' the Kakitome_security choice. Each pass reads what the earlier ones wrote, so they must run
    ''' in this order.
    ''' </summary>
    Public Sub ShiteibasyoCheck()
        ' When m_Conveni is set, the Else branch clears and disables the whole Shiteibasyo group,
        ' whatever radio button is selected.
        If Not m_Conveni Then
            With m_form.Ucl420107H02P01V01_Value_081
                ' Only rdoMoto_sbt makes the flag editable. If none of rdoMoto_sbt, rdoChaku_sbt
                ' or rdoDaibiki_sbt is checked, this first pass changes nothing and the flag keeps
                ' its current state.
                If m_form.Ucl420107H02P01V01_Value_021.rdoMoto_sbt.Checked Then
                    .lblShiteibasyo_Flg.Enabled = True
                    .chkShiteibasyo_Flg.Enabled = True
                    If .chkShiteibasyo_Flg.Checked Then
                        .cmbShiteibasyo_kibou1.Enabled = True
                        .lblShiteibasyo_kibou1.Enabled = True
                        .cmbShiteibasyo_kibou2.Enabled = True
                        .lblShiteibasyo_kibou2.Enabled = True
                        .cmbShiteibasyo_chime.Enabled = True
                        .lblShiteibasyo_chime.Enabled = True
                        ' A newly enabled chime combo with no selection gets its first item, so an
                        ' enabled chime never stays at -1. An existing choice, such as index 2, is
                        ' kept.
                        If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                            .cmbShiteibasyo_chime.SelectedIndex = 0
                        End If
                    Else
                        ' SelectedIndex -1 clears the choice, so a disabled combo does not keep an
                        ' old value.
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
                ElseIf m_form.Ucl420107H02P01V01_Value_021.rdoChaku_sbt.Checked Or m_form.Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.Checked Then
                    ' Unchecking the flag here makes the second pass below see it as unchecked, so
                    ' that pass takes its final Else branch.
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

                ' Second pass: the flag state left by the first pass decides whether the controls
                ' on panels _021, _041 and _071 are locked or released.
                If .chkShiteibasyo_Flg.Checked Then
                    If m_form.Ucl420107H02P01V01_Value_021.rdoMoto_sbt.Checked Then
                        .cmbShiteibasyo_kibou1.Enabled = True
                        .lblShiteibasyo_kibou1.Enabled = True
                        .cmbShiteibasyo_kibou2.Enabled = True
                        .lblShiteibasyo_kibou2.Enabled = True
                        .cmbShiteibasyo_chime.Enabled = True
                        .lblShiteibasyo_chime.Enabled = True
                        If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                            .cmbShiteibasyo_chime.SelectedIndex = 0
                        End If
                        .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                        .cmbHaitatsushitei_zon_kbn.Enabled = False
                        .lblHaitatsushitei_zon_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked = False
                        m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_071.lblHorei_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
                    ElseIf m_form.Ucl420107H02P01V01_Value_021.rdoChaku_sbt.Checked Or m_form.Ucl420107H02P01V01_Value_021.rdoDaibiki_sbt.Checked Then
                        .chkShiteibasyo_Flg.Checked = False
                        .lblShiteibasyo_Flg.Enabled = False
                        .chkShiteibasyo_Flg.Enabled = False
                        .cmbShiteibasyo_kibou1.Enabled = False
                        .lblShiteibasyo_kibou1.Enabled = False
                        .cmbShiteibasyo_kibou2.Enabled = False
                        .lblShiteibasyo_kibou2.Enabled = False
                        .cmbShiteibasyo_chime.Enabled = False
                        .lblShiteibasyo_chime.Enabled = False
                        .cmbShiteibasyo_chime.SelectedIndex = -1
                    End If
                Else
                    .chkShiteibasyo_Flg.Checked = False
                    .cmbShiteibasyo_kibou1.Enabled = False
                    .lblShiteibasyo_kibou1.Enabled = False
                    .cmbShiteibasyo_kibou2.Enabled = False
                    .lblShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_chime.Enabled = False
                    .lblShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.SelectedIndex = -1
                    .cmbHaitatsushitei_zon_kbn.Enabled = True
                    .lblHaitatsushitei_zon_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = True
                    ' rdo_Jyuryo_sbt0 decides whether Kakitome_security and Horei can be changed.
                    ' If it is not checked, both are reset to their sbt0 option and disabled.
                    If m_form.Ucl420107H02P01V01_Value_021.rdo_Jyuryo_sbt0.Checked Then
                        m_form.Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_071.lblHorei_sbt.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Enabled = True
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Enabled = True
                        ' Horei sbt2 is offered only when the member setting FrzUtlPbyFlg holds
                        ' any value other than the string "0".
                        If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                            m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
                        Else
                            m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = True
                        End If
                    Else
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_021.lblKakitome_security_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Checked = True
                        m_form.Ucl420107H02P01V01_Value_071.lblHorei_sbt.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt0.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt1.Enabled = False
                        m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
                    End If
                End If

                ' This runs last, so it overrides any enabling done above. For example, with
                ' rdo_Jyuryo_sbt0 on and FrzUtlPbyFlg not "0", Horei sbt2 is first enabled in the
                ' step above, then disabled here if Kakitome_security sbt2 is checked.
                If m_form.Ucl420107H02P01V01_Value_021.rdoKakitome_security_sbt2.Checked Then
                    m_form.Ucl420107H02P01V01_Value_071.rdoHorei_sbt2.Enabled = False
                End If
            End With
        Else
            ' The m_Conveni path matches the first pass's handling of rdoChaku_sbt and
            ' rdoDaibiki_sbt, but it touches no other panel. Controls on _021, _041 and _071 keep
            ' whatever state they already had.
            With m_form.Ucl420107H02P01V01_Value_081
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

#End Region

End Class
