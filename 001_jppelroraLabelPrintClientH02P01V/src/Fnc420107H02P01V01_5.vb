' Drives the enabled state, captions and command parameters of the controls on
' Frm420107H02P01V01_5. The constructor stores the form once, and every later call writes to it.
' SetControlStatus and SetGroupStatus both write cmbTemplate, btnContinuous and btnClear, so the
' order in which the caller runs them decides how those controls end up. SetGroupStatus queries
' the default template with code "05". SetNavigationStatus and SetLoginButton work out button
' states from a count and a position.
Imports Byd
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.M08P01V01
Imports jp.pelrora.LabelPrintClient.M11P01V01

Public Class Fnc420107H02P01V01_5
    ''' <summary>
    ''' This is the form whose controls every method writes. Only the constructor sets it, so each
    ''' instance serves exactly one form.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_5

    Public Sub New(ByVal argForm As Frm420107H02P01V01_5)
        m_form = argForm
    End Sub

    'モードに応じてコントロールの状態を設定する
    Public Sub SetControlStatus(ByVal ProcessMode As Integer)
        ' Only modes 1 and 2 are handled. Any other value leaves these five controls unchanged.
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

        ' This line sits outside the Select, so the mode-change button is disabled on return for
        ' every mode value, including unhandled ones.
        m_form.BtnModeChange.Enabled = False
    End Sub

    'モードに応じてコントロールの状態を設定するグルーピング
    Public Sub SetGroupStatus(ByVal argGroup As Integer)
        ' Whichever of this method and SetControlStatus runs last wins. For example,
        ' SetControlStatus(1) followed by SetGroupStatus(1) leaves btnClear and btnContinuous
        ' disabled.
        Select Case argGroup
            Case 1  '一覧モード
                m_form.cmbTemplate.Enabled = True
                Dim svcBase As ServiceBase
                Dim strTplID As String = String.Empty
                svcBase = New ServiceBase
                svcBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "05", strTplID)
                ' If the lookup leaves strTplID empty, only setting a default is offered. If it
                ' returns an ID, only clearing is offered.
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
                svcBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "05", strTplID)
                ' Because the selector is locked in this branch, BtnTplSet is disabled in both
                ' outcomes. BtnTplClr is enabled only when an ID came back.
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
        ' NowPage is a zero-based position. With AllCnt 3, position 0 enables only Next, position
        ' 1 enables both, and position 2 enables only Previous. With AllCnt 1, both buttons stay
        ' off.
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
            ' Both tests must hold. With Yuso_kosu 3, a yuso_kosu_eda_no of 1 or 2 selects the
            ' LoginAndClose/ContinuousAndNext pair. A branch number of 3, or a Yuso_kosu of 1,
            ' falls through to the Login/Continuous pair.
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
    ''' Sets the same captions and parameters as the else branch of SetLoginButton, without checking
    ''' any counts.
    ''' </summary>
    Public Sub SetLoginButtonDefault()
        With m_form
            .btnSubmit.Text = "登録"
            .btnContinuous.Text = "連続登録"
            .btnSubmit.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Login)
            .btnContinuous.Parameter = DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous)
        End With
    End Sub

End Class
