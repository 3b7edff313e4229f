' Switches radio buttons and labels on and off across three user controls of m_form, so that the
' Horei, Kakitome security and Jyuryo choices can only be combined in allowed ways. Each method
' reads which radios are checked and sets Enabled on the others. Later steps in a method override
' earlier ones, so the order of blocks matters. HoreiCheck and CheckRadioButton both end by
' matching the chosen print number against m_YuMailMatomePrintNo and, on a match, locking the
' Jyuryo and Horei radios.
Imports System.Windows.Forms
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Common
Imports jp.pelrora.LabelPrintClient.Common.Common
Imports jp.pelrora.LabelPrintClient.M08P01V01.UserControls
Imports jp.pelrora.LabelPrintClient.Common.Cls
Imports jp.pelrora.LabelPrintClient.H02P01V01.Kaiseki
Imports jp.pelrora.LabelPrintClient.M11P01V01.Report
Imports jp.pelrora.LabelPrintClient.M08P01V01.Common
Imports jp.pelrora.LabelPrintClient.H02P01V01.UserControls
Imports jp.pelrora.LabelPrintClient.H02P01V01.Report
Imports jp.pelrora.LabelPrintClient.H02P01V01.Entity.Seg

Partial Public Class Svc420107H02P01V01_5 : Inherits ServiceBase
#Region " メンバー変数定義 "

    'フォーム
#End Region
#Region " 削除化処理   "
    ''' <summary>
    ''' Derives the Jyuryo and Kakitome security states from the Horei choice, then applies two
    ''' overrides in order: the destination member lookup and the print-number match. Both later
    ''' steps only ever disable, so they win over anything the Select block enabled.
    ''' </summary>
    Public Sub HoreiCheck()

        '20110424 リスト設定作成 ここから
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' Select Case True takes the first case whose expression is True. Horei 1 is tested
            ' before Horei 2, and Case Else covers every other state, such as Horei 0 being
            ' checked.
            Select Case True
                Case m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                    .lblKakitome_security_sbt.Enabled = True
                Case m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .lblKakitome_security_sbt.Enabled = False
                Case Else
                    ' Case Else only ever enables: Jyuryo when Kakitome 0 is checked, and Kakitome
                    ' when Jyuryo 0 is checked. If neither holds, the Enabled states left by an
                    ' earlier call stay as they were.
                    If .rdoKakitome_security_sbt0.Checked Then
                        .rdo_Jyuryo_sbt0.Enabled = True
                        .rdo_Jyuryo_sbt1.Enabled = True
                        .Lbl_Jyuryo_sbt.Enabled = True
                    End If
                    If .rdo_Jyuryo_sbt0.Checked Then
                        .rdoKakitome_security_sbt0.Enabled = True
                        .rdoKakitome_security_sbt2.Enabled = True
                        .lblKakitome_security_sbt.Enabled = True
                    End If
            End Select
        End With
        '20110424 リスト設定作成 ここまで

        Dim intSakiComMemberId As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        '送り先の凍結状態判定
        If Not intSakiComMemberId.Equals(String.Empty) AndAlso Z01I01V01.Entity.T070MemberDic.GetFrzUtlPbyFlg(intSakiComMemberId.Split(",")(0), intSakiComMemberId.Split(",")(1)) = False Then
            ' A non-empty selected value must contain a comma, because both parts of the split
            ' are passed to the lookup; without one it throws IndexOutOfRangeException. When the
            ' lookup returns False, Horei 2 is disabled whatever the Select block above set.
            m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
        End If

        Dim strPrintNoValue As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim
        Dim strPrintNoDisp As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Text)

        '帳票セキュリティー＝2・印字時の住所磨・内容物確認要セットでセットされていた場合
        Dim blnPrint As Boolean = False
        If Not strPrintNoValue.Equals(String.Empty) Then
            ' Only the part before the first '#' is matched against CONSTANT01. For a value "A#B"
            ' the filter becomes CONSTANT01 = 'A', and a value without '#' is used whole. Any
            ' matching row sets blnPrint.
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & strPrintNoValue.Trim.Split("#")(0) & "'").Length > 0 Then
                blnPrint = True
            End If
        End If

        ' Runs last, so a matching print number disables the two Jyuryo radios and all three Horei
        ' radios regardless of the states set above. The labels are left as they were.
        If blnPrint = True Then
            With m_form.Ucl420107H02P01V01_Value_02_021
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
            With m_form.Ucl420107H02P01V01_Value_07_021
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
            End With

        End If

    End Sub
#End Region
#Region " 削除化処理   "
    ''' <summary>
    ''' ゆう管理郵便セキュリティーチェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SecurityCheck()
        ' When Kakitome 0 is checked, the Songaiyosyo amount is disabled and cleared and the Horei
        ' radios are opened. Otherwise the amount is enabled and Jyuryo and Horei 2 are closed. No
        ' print-number check follows here, so this method can re-enable Horei radios that
        ' HoreiCheck had locked.
        With m_form.Ucl420107H02P01V01_Value_02_021
            '20110424 リスト設定作成 ここから
            If .rdoKakitome_security_sbt0.Checked = True Then
                .lblSongaiyosyo_amn.Enabled = False
                .txtSongaiyosyo_amn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.lblHorei_sbt.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True

                ' Same destination lookup as in HoreiCheck. It comes after the Horei radios are
                ' enabled, so a False result still leaves Horei 2 disabled.
                Dim intSakiComMemberId As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
                '送り先の凍結状態判定
                If Not intSakiComMemberId.Equals(String.Empty) AndAlso Z01I01V01.Entity.T070MemberDic.GetFrzUtlPbyFlg(intSakiComMemberId.Split(",")(0), intSakiComMemberId.Split(",")(1)) = False Then
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                End If

                ' Jyuryo is offered only when Horei 0 is checked. With Horei 1, Horei 2 or no
                ' Horei radio checked, it is disabled.
                If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked = True Then
                    .rdo_Jyuryo_sbt0.Enabled = True
                    .rdo_Jyuryo_sbt1.Enabled = True
                    .Lbl_Jyuryo_sbt.Enabled = True
                Else
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                End If

                .txtSongaiyosyo_amn.Text = ""
            Else
                .lblSongaiyosyo_amn.Enabled = True
                .txtSongaiyosyo_amn.Enabled = True
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False
                ' In this branch Horei 2 is disabled without the member lookup, while Horei 0 and
                ' 1 keep their current state.
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
            '20110424 リスト設定作成 ここまで 
        End With
    End Sub
#End Region
#Region " 削除化処理   "
    ''' <summary>
    ''' ラジオボタンチェック処理(201105)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckRadioButton()

        ' AndAlso binds tighter than OrElse. JyuryoCheck therefore runs when Jyuryo 1 and Kakitome
        ' 2 are both checked, or when Horei 1 or Horei 2 is checked. The blocks below then set
        ' Enabled states after it.
        If m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked = True AndAlso m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked = True _
            OrElse m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked = True OrElse m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked = True Then
            JyuryoCheck()
        End If

        '取扱種別で設定されている値から選択可能な控えの種別を設定する
        'ゆうメール印字可能な取扱種別の場合
        '-----------------------------------------------------------------------
        '20110424 リスト設定作成 ここから　
        '-----------------------------------------------------------------------
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The four blocks below run in sequence, and each later one overrides the earlier
            ' ones. For example, with Horei 1 and Jyuryo 1 both checked, the Horei 1 block
            ' disables Jyuryo, then the Jyuryo 1 block re-enables it and disables every Horei
            ' radio.
            If .rdoKakitome_security_sbt2.Checked = True Then
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True
                .lblKakitome_security_sbt.Enabled = True
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
        End With
        With m_form.Ucl420107H02P01V01_Value_07_021
            If .rdoHorei_sbt1.Checked = True Then
                .lblHorei_sbt.Enabled = True
                .rdoHorei_sbt0.Enabled = True
                .rdoHorei_sbt1.Enabled = True
                ' Horei 2 is re-enabled only while Kakitome 2 is unchecked, which keeps the
                ' disabling done by the Kakitome 2 block above.
                If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked = False Then
                    .rdoHorei_sbt2.Enabled = True
                End If
                With m_form.Ucl420107H02P01V01_Value_02_021
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                End With
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_07_021
            ' This block leaves Horei 2's own Enabled state untouched and closes all Kakitome
            ' security and Jyuryo controls.
            If .rdoHorei_sbt2.Checked = True Then
                .lblHorei_sbt.Enabled = True
                .rdoHorei_sbt0.Enabled = True
                .rdoHorei_sbt1.Enabled = True
                With m_form.Ucl420107H02P01V01_Value_02_021
                    .lblKakitome_security_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                End With
            End If
        End With
        'ラジオボタンによる活性・非活性の制御２
        With m_form.Ucl420107H02P01V01_Value_02_021
            ' Jyuryo 1 is the last block, so it decides the final state: Kakitome security and
            ' every Horei control are closed even if the blocks above opened them.
            If .rdo_Jyuryo_sbt1.Checked = True Then
                .rdo_Jyuryo_sbt0.Enabled = True
                .rdo_Jyuryo_sbt1.Enabled = True
                .Lbl_Jyuryo_sbt.Enabled = True
                .lblKakitome_security_sbt.Enabled = False
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                With m_form.Ucl420107H02P01V01_Value_07_021
                    .lblHorei_sbt.Enabled = False
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                End With
            End If
        End With
        '20110424 リスト設定作成 ここまで　　

        Dim strPrintNoValue As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim
        Dim strPrintNoDisp As String = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Text)

        '帳票セキュリティー＝2・印字時の住所磨・内容物確認要セットでセットされていた場合
        Dim blnPrint As Boolean = False
        ' Same print-number match as at the end of HoreiCheck. It is placed after all four blocks
        ' so that it overrides them.
        If Not strPrintNoValue.Equals(String.Empty) Then
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & strPrintNoValue.Trim.Split("#")(0) & "'").Length > 0 Then
                blnPrint = True
            End If
        End If

        If blnPrint = True Then
            With m_form.Ucl420107H02P01V01_Value_02_021
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
            With m_form.Ucl420107H02P01V01_Value_07_021
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
            End With

        End If

    End Sub
#End Region
#Region " 削除化処理   "
    ''' <summary>
    ''' Parameterless form that passes False to the SetPrintNoCheck overload taking one argument.
    ''' </summary>
    Public Sub SetPrintNoCheck()
        Me.SetPrintNoCheck(False)
    End Sub
#End Region

End Class
