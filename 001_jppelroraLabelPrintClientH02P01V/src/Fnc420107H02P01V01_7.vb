' Handles the control states of Frm420107H02P01V01_7: enabling by mode and group, the default
' template under code "07", record navigation, and the submit/continuous captions and parameters.
' SetControlStatus and SetGroupStatus write overlapping controls, so the later call sets their
' final state. SetShitenRennkeiDisp reshapes the entry panels: it settles and locks cmbPrint_no,
' hides groups of fields across several user controls, forces the keisho combos to "0", and
' relabels the free remark captions. It calls the form's SetBiz32 once before and once after these
' changes.
Imports Byd
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.M08P01V01
Imports jp.pelrora.LabelPrintClient.M11P01V01

Public Class Fnc420107H02P01V01_7
    ''' <summary>
    ''' This is the form all methods act on. The constructor sets it and nothing reassigns it.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_7

    Public Sub New(ByVal argForm As Frm420107H02P01V01_7)
        m_form = argForm
    End Sub

    'モードに応じてコントロールの状態を設定する
    Public Sub SetControlStatus(ByVal ProcessMode As Integer)
        ' Only 1 and 2 change these controls. Other values leave them as they were.
        Select Case ProcessMode
            Case 1  '一覧モード
                m_form.btnPrevious.Enabled = False
                m_form.btnNext.Enabled = False
                m_form.cmbTemplate.Enabled = True
                m_form.btnContinuous.Enabled = True
                m_form.btnClear.Enabled = True
            Case 2  '入力モード
                m_form.btnPrevious.Enabled = True
                m_form.btnNext.Enabled = True
                m_form.cmbTemplate.Enabled = True
                m_form.btnContinuous.Enabled = True
                m_form.btnClear.Enabled = False
        End Select

        ' This runs for every mode value, so BtnModeChange is always left disabled.
        m_form.BtnModeChange.Enabled = False
    End Sub

    'モードに応じてコントロールの状態を設定するグルーピング
    Public Sub SetGroupStatus(ByVal argGroup As Integer)
        ' This shares cmbTemplate, btnContinuous and btnClear with SetControlStatus, so the
        ' caller's call order determines their final state.
        Select Case argGroup
            Case 1  '一覧モード
                m_form.cmbTemplate.Enabled = True
                Dim svcBase As ServiceBase
                Dim strTplID As String = String.Empty
                svcBase = New ServiceBase
                svcBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "07", strTplID)
                ' BtnTplSet is enabled only when the lookup returns no ID. BtnTplClr is enabled
                ' only when it returns one.
                If String.IsNullOrEmpty(strTplID) Then
                    m_form.BtnTplSet.Enabled = True
                    m_form.BtnTplClr.Enabled = False
                Else
                    m_form.BtnTplSet.Enabled = False
                    m_form.BtnTplClr.Enabled = True
                End If
                m_form.CollapsePanel1.Enabled = False
                m_form.btnSubmit.Enabled = False
                m_form.btnContinuous.Enabled = False
                m_form.btnClear.Enabled = False
                m_form.cmbTemplate.Focus()
            Case 2  '入力モード
                m_form.cmbTemplate.Enabled = False
                Dim svcBase As ServiceBase
                Dim strTplID As String = String.Empty
                svcBase = New ServiceBase
                svcBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "07", strTplID)
                ' With cmbTemplate disabled in this branch, BtnTplSet stays off either way.
                ' BtnTplClr depends only on the returned ID.
                If String.IsNullOrEmpty(strTplID) Then
                    m_form.BtnTplSet.Enabled = False
                    m_form.BtnTplClr.Enabled = False
                Else
                    m_form.BtnTplSet.Enabled = False
                    m_form.BtnTplClr.Enabled = True
                End If
                m_form.CollapsePanel1.Enabled = True
                m_form.btnSubmit.Enabled = True
                m_form.btnContinuous.Enabled = True
                m_form.btnClear.Enabled = True
        End Select
    End Sub

    ' [Div03]表示明細レコード位置に応じて前後ボタンの活性/非活性を設定する
    Public Sub SetNavigationStatus(ByVal AllCnt As Integer, ByVal NowPage As Integer)
        ' Positions are zero-based. With AllCnt 2, NowPage 0 gives Next only and NowPage 1 gives
        ' Previous only. With AllCnt 0, both buttons are off.
        If AllCnt = 0 Then
            m_form.btnPrevious.Enabled = False
            m_form.btnNext.Enabled = False
        Else
            If (NowPage = 0) Then
                m_form.btnPrevious.Enabled = False
            Else
                m_form.btnPrevious.Enabled = True
            End If

            If (NowPage = AllCnt - 1) Then
                m_form.btnNext.Enabled = False
            Else
                m_form.btnNext.Enabled = True
            End If
        End If
    End Sub


    Public Sub SetLoginButton(ByVal Yuso_kosu As Integer, ByVal yuso_kosu_eda_no As Integer)
        With m_form
            ' With Yuso_kosu 3 and yuso_kosu_eda_no 2, the LoginAndClose/ContinuousAndNext pair is
            ' chosen. With yuso_kosu_eda_no 3, the Login/Continuous pair is chosen.
            If Yuso_kosu >= 2 And yuso_kosu_eda_no < Yuso_kosu Then
                .btnSubmit.Text = "登録して閉じる"
                .btnContinuous.Text = "連続登録（個口）"
                .btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.LoginAndClose)
                .btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.ContinuousAndNext)
            Else
                .btnSubmit.Text = "登録"
                .btnContinuous.Text = "連続登録"
                .btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Login)
                .btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies the else-branch captions and parameters of SetLoginButton unconditionally.
    ''' </summary>
    Public Sub SetLoginButtonDefault()
        With m_form
            .btnSubmit.Text = "登録"
            .btnContinuous.Text = "連続登録"
            .btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Login)
            .btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous)
        End With
    End Sub

    ' 支店連携項目規制
    Public Sub SetShitenRennkeiDisp()

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' The print selection is filled only when nothing is chosen, so an existing choice is
            ' kept. In either case the combo is disabled afterwards.
            If .cmbPrint_no.SelectedIndex = -1 Then
                .cmbPrint_no.SelectedValue = "SHITENRENKEI"
            End If

            ' SetBiz32 runs once the selection is settled and before the combo is locked. It runs
            ' again at the end, after every panel has been changed.
            m_form.SetBiz32()

            .cmbPrint_no.Enabled = False
        End With

        With m_form.Ucl420107H02P01V01_Value_041
            ' These fields are hidden rather than cleared. Nothing in this class shows them again.
            .lblTodoke_kyokudome_kbn.Visible = False
            .chkTodoke_kyokudome_kbn.Visible = False
            .lblTodoke_kyokudome_zip.Visible = False
            .txtTodoke_kyokudome_zip.Visible = False
            .btnSearch.Visible = False
            .LinkLabel1.Visible = False
            .lblTodoke_kyokudomemail_kbn.Visible = False
            .pnlTodoke_kyokudomemail_kbn.Visible = False

            .GroupBox1.Visible = False

            ' The combo is locked and forced to "0", so its value no longer depends on user input.
            ' The same treatment is applied to the other keisho combos below.
            .cmbTodoke_keisho_kbn.Enabled = False
            .cmbTodoke_keisho_kbn.SelectedValue = "0"
        End With

        With m_form.Ucl420107H02P01V01_Value_05_021
            .lblGoirai_todokehagaki_kbn.Visible = False
            .pnlGoirai_todokehagaki_kbn.Visible = False
            .GroupBox1.Visible = False

            .cmbGoirai_keisho_kbn.Enabled = False
            .cmbGoirai_keisho_kbn.SelectedValue = "0"

            ' SetControlEnableForSyuka receives the inverse of the checkbox: checked passes False,
            ' and unchecked passes True.
            If .chkGoirai_syuka_doitsu_kbn1.Checked Then
                .SetControlEnableForSyuka(False)
            Else
                .SetControlEnableForSyuka(True)
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_07_021
            .lblNote.Visible = False
            .chkWaremono_kbn.Visible = False
            .lblWaremono_kbn.Visible = False
            .chkNamamono_kbn.Visible = False
            .lblNamamono_kbn.Visible = False
            .chkBinrui_kbn.Visible = False
            .lblBinrui_kbn.Visible = False
            .chkSakasama_ng_kbn.Visible = False
            .lblSakasama_ng_kbn.Visible = False
            .chkShitadumi_ng_kbn.Visible = False
            .lblShitadumi_ng_kbn.Visible = False
        End With

        With m_form.Ucl420107H02P01V01_Value_081
            .lblTomeoki_kikan.Visible = False
            .cmbTomeoki_kikan.Visible = False
            .Label6.Visible = False
        End With

        With m_form.Ucl420107H02P01V01_Value_121
            ' Value_121 differs from the other panels: the keisho combo is disabled, set to "0"
            ' and then hidden, so it still carries a fixed value while invisible.
            .cmbSyuka_zon_kbn.Visible = False
            .cmbSyuka_keisho_kbn.Enabled = False
            .cmbSyuka_keisho_kbn.SelectedValue = "0"
            .cmbSyuka_keisho_kbn.Visible = False
        End With

        ' These two user controls are hidden as a whole rather than field by field.
        m_form.Ucl420107H02P01V01_Value_131.Visible = False
        m_form.Ucl420107H02P01V01_Value_141.Visible = False

        With m_form.Ucl420107H02P01V01_Value_161
            ' Only the caption labels of the six free remark fields change here. The fields
            ' themselves are not touched.
            .lblFree_biko01.Text = "記事名３"
            .lblFree_biko02.Text = "記事名４"
            .lblFree_biko03.Text = "のし指定"
            .lblFree_biko04.Text = "集荷指示"
            .lblFree_biko05.Text = "備考１"
            .lblFree_biko06.Text = "備考２"
        End With

        ' This second SetBiz32 call comes after all the visibility, enablement and value changes
        ' above.
        m_form.SetBiz32()

    End Sub

End Class
