' Fills the Frm420107H02P01V01_5 screen with label print data and keeps it in step with the stored
' records. SetTemplatePageData fills the screen from the template chosen in cmbTemplate.
' SetPageData fetches the stored header for this machine and a page number, then its detail rows
' by kanri_no, and fills the controls, tempData and navigation from them. At the end of each full
' SetPageData run the screen is read back into compareRow. The next call with type "2" compares
' the current screen with that snapshot and asks the user before dropping their edits.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Control
Imports Priralor.MessageException
Imports Byd.Connection

Partial Public Class Svc420107H02P01V01_5
    Inherits ServiceBase

    ''' <summary>
    ''' Set once in the constructor; every method here reads and writes this form's controls.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_5
    ''' <summary>
    ''' Used here only for CompareRow, to tell whether the screen differs from the last loaded
    ''' state.
    ''' </summary>
    Private T070DpcPlnTrxHerEntity As T070DpcPlnTrxHer


    Protected stKeys As New stKey

    ''' <summary>
    ''' Baseline snapshot of the screen, taken as the last step of a full SetPageData run and
    ''' checked at the start of the next type "2" call.
    ''' </summary>
    Private compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData


#Region "構造体"
#End Region

#Region "New"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_5)

        'フォーム
        m_form = argForm

        '機能
        T070DpcPlnTrxHerEntity = New T070DpcPlnTrxHer

    End Sub
#End Region

#Region "ヘッダ部表示内容設定"
    ''' <summary>
    ''' ヘッダ部表示内容設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeadData()

        ' The login user comes from Heads and the title from the form's fixed name constant.
        With m_form
            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_5.FORM_NM
        End With

    End Sub
#End Region

#Region "各テンプレートよりデータを取得し、フォームを構築する"
    ''' <summary>
    ''' テンプレートよりデータを取得し、フォームを構築する
    ''' </summary>
    ''' <param name="fnc">各フォーム機能</param>
    ''' <remarks></remarks>
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_5, ByVal argProcessMode As Integer)
        Dim dt_Head As DataTable   'ヘッダ
        Dim dt_Detail As DataTable '明細

        'ヘッダーデータ取得
        dt_Head = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString)

        '明細データ取得
        dt_Detail = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString)

        'データ設定
        If dt_Head.Rows.Count > 0 Then
            ' Mode "1" marks a template load, while SetPageData passes "2" for a stored record.
            ' With no template header row, the form is not filled, but SetTemplateSetting below
            ' still runs.
            SetFormData(dt_Head, dt_Detail, "1")
        End If

        '明細設定よりTempData生成およびテンプレートコード設定
        SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))

        '履歴参照の場合、ヘッダー部分をクリア
        If argProcessMode = 1 Then
            ' This runs after SetTemplateSetting has already been built from the template, so the
            ' template's header only disappears from the screen at this point.
            ClearHeadData(m_form)
        End If


        '自動ログインボタン表示
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        '現在の日付を設定
        m_form.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")

    End Sub
#End Region

#Region "指定ページ目のデータを取得し、フォームを構築する"
    ''' <summary>
    ''' 指定ページ目のデータを取得し、フォームを構築する
    ''' </summary>
    ''' <param name="fnc">各フォーム機能</param>
    ''' <param name="NowPage">現在のページ番号</param>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_5, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' Passes LoginAndNextFlg as False, so a type "2" call still gets the unsaved-change
        ' prompt. Any form switch is not reported back to the caller.
        Return SetPageData(fnc, NowPage, type, False, False)
    End Function
    ''' <summary>
    ''' 指定ページ目のデータを取得し、フォームを構築する
    ''' </summary>
    ''' <param name="fnc">各フォーム機能</param>
    ''' <param name="NowPage">現在のページ番号</param>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_5, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean
        Dim recordCnt As Integer = 0     '取得レコード数
        Dim viewData As T070DpcPlnTrxHer.T070DpcPlnTrxData

        Dim dRowData As DataRow   'データロウ
        Dim dtHead As DataTable   'ヘッダデータ
        Dim dtDetail As DataTable '明細データ

        '画面内容の変更チェックのため
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Read before anything new is loaded, so data holds whatever the user has edited on the
        ' current page.
        Me.GetData(data, OverLapStatus.SYOSEI)

        ' The check only runs for type "2" and is skipped when LoginAndNextFlg is True.
        If type = "2" And LoginAndNextFlg = False Then

            If Not T070DpcPlnTrxHerEntity.CompareRow(compareRow, data) Then
                Dim dlgResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010007"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dlgResult = System.Windows.Forms.DialogResult.Cancel Then

                    ' On Cancel the screen stays as it is. The caller gets the same False as when
                    ' no record exists for the page.
                    Return False
                End If
            End If
        End If

        '画面に表示するレコード数を設定
        dtHead = EntTemplate.SelectHeadData(SystemContext.MachineId, NowPage)
        ' A page number with no stored header returns False and leaves the form unchanged.
        If dtHead.Rows.Count <= 0 Then
            Return False
        End If

        'データロウの設定
        dRowData = dtHead.Rows(0)

        '明細取得
        dtDetail = EntTemplate.SelectDetailData(DBHelper.GetString(dRowData("kanri_no")))

        'テンプレートコード
        Dim template_no As String = DBHelper.GetString(dRowData("template_no"))

        'クロージング処理
        If type = "2" Then
            ' When ChangeForm takes over, the method returns True at once with changeFormFlag set.
            ' No filling, navigation or compareRow update happens here in that case.
            If ChangeForm(YUPACK_SYUKASAKI_SYOSEI, DBHelper.GetString(dRowData("input_kbn")), m_form, NowPage) = True Then
                changeFormFlag = True
                Return True
            End If
        End If

        'ユーザリストをクリア
        Call InitLeisure(m_form.Ucl420107H02P01V01_Value_041, m_form.Ucl420107H02P01V01_Value_131)

        'ヘッダデータ及び、明細データをフォームにセット
        Call SetFormData(dtHead, dtDetail, "2")

        'データの取得 ----- Ph2 2010/06/14 s
        viewData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        viewData = GetTemplateData()
        'コントロールに値をセット
        m_form.Ucl420107H02P01V01_Value_031.SetView(viewData)
        m_form.Ucl420107H02P01V01_Value_07_021.SetView(viewData)
        'データの取得 ----- Ph2 2010/06/14 e

        'テンプレート選択
        If template_no <> "" Then
            ' The combo follows the record's template_no. An empty value falls back to the first
            ' entry.
            m_form.cmbTemplate.SelectedValue = template_no
        Else
            m_form.cmbTemplate.SelectedIndex = 0
        End If

        '明細構築よりTempData生成およびテンプレートコード設定
        SetTemplateSetting(template_no)

        '★Ph2 集荷先項目は編集不可としておく★
        With m_form.Ucl420107H02P01V01_Value_141
            .lblTodoke_group_cd.Enabled = False
            .lblTodoke_group_nm.Enabled = False
            .txtTodoke_group_cd.Enabled = False
            .btnTodoke_group_cd.Enabled = False
        End With
        '★Ph2 集荷先項目は編集不可としておく★

        'データ設定
        Call SetLabelEnabled(m_form.Ucl420107H02P01V01_Value_131.Controls)
        Call SetTempData(dtHead, dtDetail)

        '総件数取得
        recordCnt = EntTemplate.SelectDataCnt(SystemContext.MachineId)

        'ナビゲーションボタンの制御
        fnc.SetNavigationStatus(recordCnt, NowPage)

        'ヘッダ情報の設定
        Call SetHeadData(m_form, recordCnt, NowPage)
        Call MotochakuCheck()
        Call SecurityCheck()
        Call CheckRadioButton()

        Call SetPrintNoCheck(True)

        SetMailEnable()
        Call SetSetShohin()

        'ログインボタンの制御処理
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu.Trim()), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        Call SetSbtEnable(DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        ' The package count stays editable only while the branch number is at most 1. For example,
        ' 0 or 1 unlocks it and 2 locks it.
        If DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1 Then
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
        Else
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False
        End If
        ' A trimmed copy is kept in the yuso_kosu field for later use.
        yuso_kosu = tempData.Head.yuso_kosu.Trim()

        'ヘッダーのダブリチェック対象区分毎に入力チェック
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)
        Call SetPrintNoCheck(True)


        'キャンセル不可制御
        m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False

        m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()

        '★便利／帳票使用使用項目のテンプレート設定部分の更新可否制御
        Dim dtTplCnf As DataTable = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        ' If a config row exists for this member, PC, user and YUPACK_KANYI, only the clear button
        ' is enabled; otherwise only the set button. The two buttons always end up in opposite
        ' states.
        If dtTplCnf.Rows.Count > 0 Then
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If
        '★便利／帳票使用使用項目のテンプレート設定部分の更新可否制御

        '★コンビニ
        SetConveniEnabled()

        Call ShiteibasyoCheck()
        ' Taken after every enable and check call, so the snapshot matches the fully drawn screen.
        ' The next comparison then sees only the user's own edits.
        Call Me.GetData(compareRow, OverLapStatus.SYOSEI)

        Return True
    End Function
#End Region


End Class
