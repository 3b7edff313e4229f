' Sets the enabled state, focus and captions of controls on a Frm420107H02P01V01_2 form held in
' m_form from construction onward. SetControlStatus and SetGroupStatus switch sets of buttons by a
' mode number. SetGroupStatus also looks up a default template with code "02". SetNavigationStatus
' fits Previous/Next to the position in a history list, and SetLoginButton pairs button captions
' with ButtonParameter values by piece count. No state is kept besides the form reference, so a
' later call simply overwrites what an earlier one set.
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class Fnc420107H02P01V01_2
#Region "メンバー定数"
    ''' <summary>
    ''' 実行中のフォームインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private m_form As Frm420107H02P01V01_2

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argForm">実行中のフォームインスタンス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_2)
        MyBase.New()
        ' Every method dereferences m_form directly; constructing with Nothing defers the failure
        ' to the first method call.
        m_form = argForm
    End Sub
#End Region

#Region "制御関連Function"
    ''' <summary>
    ''' 各コントロールの使用不使用及び表示非表示を切り替えます
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetControlStatus(ByVal ProcessMode As Integer)
        ' 処理モードにより切り替え
        Select Case ProcessMode
            ' Mode 1 disables both navigation buttons and enables Clear. Mode 2 enables both
            ' navigation buttons unconditionally and disables Clear. Both modes enable the combo
            ' and the continuous button, and other values leave the form unchanged.
            Case 1
                ' 前へボタン
                m_form.btnPrevious.Enabled = False
                ' 次へボタン
                m_form.btnNext.Enabled = False
                m_form.cmbTemplate.Enabled = True
                ' 連続登録ボタン
                m_form.btnContinuous.Enabled = True
                ' クリアボタン
                m_form.btnClear.Enabled = True
            Case 2
                ' 前へボタン
                m_form.btnPrevious.Enabled = True
                ' 次へボタン
                m_form.btnNext.Enabled = True
                m_form.cmbTemplate.Enabled = True
                ' 連続登録ボタン
                m_form.btnContinuous.Enabled = True
                ' クリアボタン
                m_form.btnClear.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' 各コントロールの使用不使用及び表示非表示を切り替えます
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetGroupStatus(ByVal argGroup As Integer)
        ' 処理モードにより切り替え
        Select Case argGroup
            ' Group 1 lets the user choose a template: the combo is enabled and receives focus,
            ' while CollapsePanel1 and the submit, continuous and clear buttons are turned off.
            Case 1
                ' 標準タグ（受取人）
                '標準タグ（取込後）
                m_form.cmbTemplate.Enabled = True
                Dim pa_TemplateNo As String = String.Empty
                Dim ServiceBase As New ServiceBase
                ' The default-template lookup uses code "02" here. The result is read from
                ' pa_TemplateNo after the call, so it only varies if the method writes back
                ' through that argument. Empty enables Set and disables Clear; otherwise Set is
                ' disabled and Clear enabled.
                ServiceBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "02", pa_TemplateNo)
                If String.IsNullOrEmpty(pa_TemplateNo) Then
                    ' セット処理
                    ' セットテンプレートボタン
                    m_form.BtnTplSet.Enabled = True
                    ' クリアテンプレートボタン
                    m_form.BtnTplClr.Enabled = False
                Else
                    ' セット処理
                    ' セットテンプレートボタン
                    m_form.BtnTplSet.Enabled = False
                    ' クリアテンプレートボタン
                    m_form.BtnTplClr.Enabled = True
                End If
                ' 送り状タグ
                m_form.CollapsePanel1.Enabled = False
                '登録ボタン
                m_form.btnSubmit.Enabled = False
                '連続登録ボタン
                m_form.btnContinuous.Enabled = False
                'クリアボタン
                m_form.btnClear.Enabled = False

                m_form.cmbTemplate.Focus()

            ' Group 2 locks the combo and enables the entry controls. Set ends up disabled
            ' whatever the lookup returns, and Clear is enabled only when a template number was
            ' returned.
            Case 2
                ' 送り状タグ
                '標準タグ（取込後）
                m_form.cmbTemplate.Enabled = False
                Dim pa_TemplateNo As String = String.Empty
                Dim ServiceBase As New ServiceBase
                ServiceBase.InitializeDefaultTemplateNo(m_form.cmbTemplate, "02", pa_TemplateNo)
                If String.IsNullOrEmpty(pa_TemplateNo) Then
                    ' セット処理
                    ' セットテンプレートボタン
                    m_form.BtnTplSet.Enabled = False
                    ' クリアテンプレートボタン
                    m_form.BtnTplClr.Enabled = False
                Else
                    ' セット処理
                    ' セットテンプレートボタン
                    m_form.BtnTplSet.Enabled = False
                    ' クリアテンプレートボタン
                    m_form.BtnTplClr.Enabled = True
                End If
                '送り状タグ
                '登録ボタン
                m_form.CollapsePanel1.Enabled = True
                m_form.btnSubmit.Enabled = True
                '連続登録ボタン
                m_form.btnContinuous.Enabled = True
                'クリアボタン
                m_form.btnClear.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' 履歴ナビゲーション使用不使用及び表示非表示を切り替えます
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetNavigationStatus(ByVal AllCnt As Integer, ByVal NowPage As Integer)

        ' NowPage is zero-based against AllCnt records. For AllCnt = 4: NowPage 0 disables only
        ' Previous, 3 disables only Next, and 1 or 2 enable both. With a single record both are
        ' disabled. An out-of-range NowPage such as 7 leaves both enabled.
        If AllCnt = 0 Then
            ' ０件の場合すべて使用不可
            ' 前へボタン
            m_form.btnPrevious.Enabled = False
            ' 次へボタン
            m_form.btnNext.Enabled = False
        Else
            ' 1件以上の場合、現在位置参照

            ' 前の処理
            If NowPage = 0 Then
                ' 最初の場合、前へ使用不可
                ' 前へボタン
                m_form.btnPrevious.Enabled = False
            Else
                ' 前へボタン
                m_form.btnPrevious.Enabled = True
            End If

            ' 次の処理
            If NowPage = (AllCnt - 1) Then
                ' 最後の場合、次へ使用不可
                ' 次へボタン
                m_form.btnNext.Enabled = False
            Else
                ' 次へボタン
                m_form.btnNext.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' 輸送個数に従って、登録ボタンの表示を変更する
    ''' </summary>
    ''' <param name="Yuso_kosu">輸送個数</param>
    ''' <param name="yuso_kosu_eda_no">輸送個数枝番</param>
    Public Sub SetLoginButton(ByVal Yuso_kosu As Integer, ByVal yuso_kosu_eda_no As Integer)
        With m_form
            ' Both conditions must hold. Yuso_kosu = 2 with yuso_kosu_eda_no = 1 gives the
            ' close/next captions and parameters. yuso_kosu_eda_no = 2, or a count of 0 or 1,
            ' gives the plain ones.
            If Yuso_kosu >= 2 And yuso_kosu_eda_no < Yuso_kosu Then
                .btnSubmit.Text = "登録して閉じる"
                .btnContinuous.Text = "連続登録（個口）"
                .btnSubmit.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.LoginAndClose)
                .btnContinuous.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.ContinuousAndNext)
            Else
                .btnSubmit.Text = "登録"
                .btnContinuous.Text = "連続登録"
                .btnSubmit.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Login)
                .btnContinuous.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous)
            End If
        End With
    End Sub

    ''' <summary>
    ''' 登録ボタンの表示を「登録」に戻す
    ''' </summary>
    Public Sub SetLoginButtonDefault()
        ' Repeats the Else branch of SetLoginButton exactly; a change to either set of captions or
        ' parameters has to be made in both places.
        With m_form
            .btnSubmit.Text = "登録"
            .btnContinuous.Text = "連続登録"
            .btnSubmit.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Login)
            .btnContinuous.Parameter = Connection.DBHelper.GetString(BaseEntryForm.ButtonParameter.Continuous)
        End With
    End Sub

#End Region

End Class
