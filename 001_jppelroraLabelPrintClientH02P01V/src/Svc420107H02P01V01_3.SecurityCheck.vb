' Keeps the enabled state of radio buttons, labels and a text box on two user controls of m_form
' consistent with the user's current radio selections. SecurityCheck branches on
' rdoKakitome_security_sbt0. When it is checked, txtSongaiyosyo_amn is cleared and locked, and the
' rdo_Jyuryo_sbt pair follows rdoHorei_sbt0; otherwise the reverse applies. CheckRadioButton may
' first call JyuryoCheck, then runs blocks that only ever set Enabled to False, so their order
' never makes one undo another. The parameterless SetPrintNoCheck simply forwards to its overload
' with False.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants
Imports jp.pelrora.LabelPrintClient.P01P01V02.Service
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Service.Svc420107R02P01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Constants

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase

    ''' <summary>
    ''' 機密性2・3のチェックイベント
    ''' </summary>
    ''' <history>
    ''' 2024/05/20 【IP-002】定形外郵便料額の標記印字パターンの変更対応
    ''' </history>
    Public Sub SecurityCheck()

        With m_form.Ucl420107H02P01V01_Value_02_021

            ' Everything below hinges on this one radio button, and each branch sets the same
            ' controls to opposite states.
            If (.rdoKakitome_security_sbt0.Checked) Then

                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 Start
                .lblSongaiyosyo_amn.Enabled = False
                ' The amount box is also emptied further down in this branch, so stale input does
                ' not survive while it is locked.
                .txtSongaiyosyo_amn.Enabled = False
                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 End
                Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True

                ' The rdo_Jyuryo_sbt pair and its label become usable only while rdoHorei_sbt0 is
                ' the selected option.
                If (Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Checked) Then

                    '機密性2・3・縦長フィードチェックを許可する
                    .rdo_Jyuryo_sbt0.Enabled = True
                    .rdo_Jyuryo_sbt1.Enabled = True
                    .Lbl_Jyuryo_sbt.Enabled = True

                Else

                    '機密性2・3・縦長フィードチェックを許可しない
                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False

                End If

                'JCC280
                If (SystemContext.MemberDic.FrzUtlPbyFlg = "0") Then
                    ' rdoHorei_sbt2 was enabled a few lines above, so this member flag check must
                    ' stay after that line to be able to override it; any value other than "0"
                    ' leaves it enabled.
                    Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                End If

                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 Start
                .txtSongaiyosyo_amn.Text = ""
                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 End

            Else

                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 Start
                .lblSongaiyosyo_amn.Enabled = True
                ' This is the inverse of the branch above: the amount box reopens, and the
                ' rdo_Jyuryo_sbt group is locked whatever rdoHorei_sbt0 shows.
                .txtSongaiyosyo_amn.Enabled = True
                'BUGNO-888-2 ラベルプリント操作性改善（2024年3月稼働） 20240529 End

                '機密性2・3・縦長フィードチェックを許可しない
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False

                ' Unlike the checked branch, this one disables rdoHorei_sbt2 without consulting
                ' FrzUtlPbyFlg.
                Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            End If
        End With

    End Sub

    '2012/02/16 No.049 Start
    '2012/02/27 for スマートレター added
    ''' <summary>
    ''' CheckRadioButtonイベント
    ''' </summary>
    ''' <history>
    ''' 2024/05/20 【IP-002】定形外郵便料額の標記印字パターンの変更対応
    ''' </history>
    Public Sub CheckRadioButton()

        '郵便料区分の値によって、機密区分と郵便料金
        If (Me.m_form.Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked AndAlso _
            Me.m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked) OrElse _
           (Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Checked OrElse _
            Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Checked) Then
            ' JyuryoCheck runs when rdo_Jyuryo_sbt1 and rdoKakitome_security_sbt2 are both
            ' checked, or when either rdoHorei_sbt1 or rdoHorei_sbt2 is checked, and it runs
            ' before the disabling blocks below.
            JyuryoCheck()
        End If

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' Choosing rdoKakitome_security_sbt2 locks the rdo_Jyuryo_sbt choice and also removes
            ' rdoHorei_sbt2 as an option.
            If (.rdoKakitome_security_sbt2.Checked = True) Then

                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
                .Lbl_Jyuryo_sbt.Enabled = False

                'JCC280
                Me.m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_07_021
            If (.rdoHorei_sbt1.Checked = True) Then

                With m_form.Ucl420107H02P01V01_Value_02_021
                    If (.rdoKakitome_security_sbt2.Checked = True) Then
                    End If

                    .rdo_Jyuryo_sbt0.Enabled = False
                    .rdo_Jyuryo_sbt1.Enabled = False
                    .Lbl_Jyuryo_sbt.Enabled = False
                End With

            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_07_021
            ' With rdoHorei_sbt2 selected, the security choice is frozen as well as the
            ' rdo_Jyuryo_sbt group, so neither can be changed away from the current combination.
            If (.rdoHorei_sbt2.Checked = True) Then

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

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' rdo_Jyuryo_sbt1 locks both the security group and the whole rdoHorei_sbt group,
            ' labels included.
            If (.rdo_Jyuryo_sbt1.Checked = True) Then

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

        ' 選択中の発行管理番号を判断する
        Dim ketsugoSelectValue As String = DBHelper.GetString(Me.m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue).Trim()
        Dim printNoSelectText As String = DBHelper.GetString(Me.m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Text)
        ' This stays False when nothing is selected, because the lookup below is skipped for an
        ' empty value.
        Dim isUserSelectPrintNo As Boolean = False

        ' ゆうメール一括印刷の発行管理番号を判断する
        If Not ketsugoSelectValue.Equals(String.Empty) Then
            ' Only the part before the first '#' is matched against CONSTANT01. For example,
            ' "12345#2" produces the filter CONSTANT01 = '12345', and any matching row in
            ' m_YuMailMatomePrintNo marks the selection.
            If Me.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & ketsugoSelectValue.Trim().Split("#"c)(0) & "'").Length > 0 Then
                isUserSelectPrintNo = True
            End If
        End If

        ' ゆうメールの場合は重量横・縦にかかるようの隙間チェックが無視される
        If isUserSelectPrintNo Then
            ' This block disables only the radio buttons. Lbl_Jyuryo_sbt and lblHorei_sbt keep
            ' whatever state the earlier blocks left them in.
            With Me.m_form.Ucl420107H02P01V01_Value_02_021
                .rdo_Jyuryo_sbt0.Enabled = False
                .rdo_Jyuryo_sbt1.Enabled = False
            End With
            With Me.m_form.Ucl420107H02P01V01_Value_07_021
                .rdoHorei_sbt0.Enabled = False
                .rdoHorei_sbt1.Enabled = False
                .rdoHorei_sbt2.Enabled = False
            End With
        End If

    End Sub
    '2012/02/16 End

    ''' <summary>
    ''' 印字対象選択時のイベント
    ''' </summary>
    ''' <history>
    ''' 2024/05/14 【IP-002】定形外郵便料額の標記印字パターンの変更対応
    ''' </history>
    Public Sub SetPrintNoCheck()

        '郵便料区分別に個数Check
        SetPrintNoCheck(False)

    End Sub

End Class
