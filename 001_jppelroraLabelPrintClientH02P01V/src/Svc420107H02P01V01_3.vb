' Fills a label-entry form from stored data: the header labels, a chosen template, or a stored
' page of entries for this machine, and sets which controls can be edited. The short SetPageData
' overload passes through to the full one. The full version reads the form into a new row and, on
' "next", compares it with compareRow, so the user can cancel when the form differs. It then loads
' the page's head and detail rows, may hand off to another form, and finally snapshots the form
' into compareRow again. SetTemplatePageData is keyed by the template combo's selected value.
Imports jp.pelrora.LabelPrintClient.Sys.Fnc
Imports Byd.Connection

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class Svc420107H02P01V01_3
    Inherits ServiceBase
    '各種エンティティの定義
    Private m_form As Frm420107H02P01V01_3
    Private T070DpcPlnTrxHerEntity As T070DpcPlnTrxHer
    Protected stKeys As stKey

    ''' <summary>
    ''' Baseline for the "next" comparison; it stays Nothing until the first full SetPageData
    ''' completes, and is passed to CompareRow as is.
    ''' </summary>
    Private compareRow As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing

    Public Sub New(ByVal argForm As Frm420107H02P01V01_3)
        m_form = argForm
        T070DpcPlnTrxHerEntity = New T070DpcPlnTrxHer
    End Sub

    ''' <summary>
    ''' ヘッダー部の初期化
    ''' </summary>
    Public Overloads Sub SetHeadData()
        With m_form
            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_3.FORM_NM
        End With
    End Sub

    ''' <summary>
    ''' テンプレートの初期呼出
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_3, ByVal argProcessMode As Integer)
        Dim dtHead As DataTable
        Dim dtDetail As DataTable

        ' A template must be selected, because SelectedValue.ToString() is called directly; head
        ' and detail use the same key.
        dtHead = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString())
        dtDetail = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString())
        ' Form fields are only filled when the template has a head row, but the template setting
        ' below is applied either way.
        If dtHead.Rows.Count > 0 Then
            SetFormData(dtHead, dtDetail, "1")
        End If
        'テンプレート設定データのセット
        SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))

        ' Only process mode 1 clears the header part, and it does so after the template was
        ' applied.
        If (argProcessMode = 1) Then ClearHeadData(m_form)

        '2015/03/12 No.181の対応(あて先控えから変更)
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        '2017/01/11 No.014の対応
        m_form.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")
    End Sub

    ''' <summary>
    ''' データ存在時データ設定
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="NowPage"></param>
    ''' <param name="type">0:初期設定 1:ページ遷移ボタン 2:次へ 3:次へ(初期検証) 4:コピーボタン 5:コピー貼り付け</param>
    ''' <remarks></remarks>
    Function SetPageData(ByVal fnc As Fnc420107H02P01V01_3, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' The changeFormFlag result is dropped here and the after-login auto transition is off.
        Dim changeFormFlag As Boolean = False
        Return SetPageData(fnc, NowPage, type, changeFormFlag, False)
    End Function
    ''' <summary>
    ''' データ存在時データ設定
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="NowPage"></param>
    ''' <param name="type">0:初期設定 1:ページ遷移ボタン 2:次へ 3:次へ(初期検証) 4:コピーボタン 5:コピー貼り付け</param>
    ''' <param name="LoginAndNextFlg">True:ログイン後自動遷移</param>
    ''' <remarks></remarks>
    Function SetPageData(ByVal fnc As Fnc420107H02P01V01_3, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean
        Dim machine_id As String = Z01I01V01.Configuration.SystemContext.MachineId
        Dim dtHead As DataTable
        Dim dtDetail As DataTable
        Dim dtDtlCnf As DataTable
        Dim drHead As DataRow
        Dim totalCount As Integer
        Dim newData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        Dim jushin_ninushi_id As String
        ' The form is read before anything reloads it, so newData holds the user's state on the
        ' page being left.
        GetData(newData, 2)
        ' Only a plain "next" (type 2) prompts; with Cancel the method returns False and the form
        ' keeps its current contents.
        If type = "2" And Not LoginAndNextFlg Then
            If Not T070DpcPlnTrxHerEntity.CompareRow(compareRow, newData) Then
                Dim result As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010007"), _
                                                               "情報", MessageBoxButtons.OKCancel, _
                                                               MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                If result = DialogResult.Cancel Then
                    Return False
                End If
            End If
        End If

        'データ取得
        dtHead = EntTemplate.SelectHeadData(machine_id, NowPage)

        ' No stored row for this machine and page returns False without touching the form.
        If dtHead.Rows.Count <= 0 Then
            Return False
        End If

        drHead = dtHead.Rows(0)

        dtDetail = EntTemplate.SelectDetailData(DBHelper.GetString(drHead("kanri_no")))
        jushin_ninushi_id = DBHelper.GetString(drHead("template_no"))

        ' On "next", when ChangeForm returns True the caller learns it through changeFormFlag and
        ' the method returns early, skipping the remaining setup and the compareRow refresh.
        If type = "2" Then  '次ページ遷移
            If ChangeForm(YUPACK_SYOSEI, _
                DBHelper.GetString(drHead("input_kbn")), m_form, NowPage) = True Then
                changeFormFlag = True
                Return True
            End If
        End If
        '退避データリストの初期化
        InitLeisure(m_form.Ucl420107H02P01V01_Value_041, m_form.Ucl420107H02P01V01_Value_131)
        'データ存在時の画面設定
        SetFormData(dtHead, dtDetail, "2")
        Dim tmpEntity As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        tmpEntity = GetTemplateData()
        '2014/08/05 差出人情報をテンプレートデータに変更
        m_form.Ucl420107H02P01V01_Value_031.SetView(tmpEntity)
        '2017/02/17 No.219の対応
        m_form.Ucl420107H02P01V01_Value_07_021.SetView(tmpEntity)
        'テンプレート設定データのセット
        If Not jushin_ninushi_id = "" Then
            m_form.cmbTemplate.SelectedValue = jushin_ninushi_id
        Else
            m_form.cmbTemplate.SelectedIndex = 0
        End If
        SetTemplateSetting(jushin_ninushi_id)

        '取り扱い区分が直築のため編集不可とする NO.444 2015/05/20 追加
        With m_form.Ucl420107H02P01V01_Value_141
            ' The delivery group controls are disabled on every loaded page.
            .lblTodoke_group_cd.Enabled = False
            .lblTodoke_group_nm.Enabled = False
            .txtTodoke_group_cd.Enabled = False
            .btnTodoke_group_cd.Enabled = False
        End With
        '引受日の非表示・背景黒対応
        SetLabelEnabled(m_form.Ucl420107H02P01V01_Value_131.Controls)

        SetTempData(dtHead, dtDetail)
        '現在のデータ件数及びナビゲーションステータス表示
        totalCount = EntTemplate.SelectDataCnt(Z01I01V01.Configuration.SystemContext.MachineId)
        fnc.SetNavigationStatus(totalCount, NowPage)
        'ヘッダー設定
        SetHeadData(m_form, totalCount, NowPage)
        '2014/10/01 No.13702 Add Start
        '2014/09/22 No.13518 Add Start
        MotochakuCheck()
        SecurityCheck()
        CheckRadioButton()
        SetPrintNoCheck(True)
        '2014/09/22 No.13518 Add End
        SetMailEnable()
        SetSetShohin()
        '2014/10/01 No.13702 Add End
        '2015/02/24 No.181 エラー対応
        '2015/03/12 No.181の対応(あて先控えから変更)
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu.Trim()), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        SetSbtEnable(DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        ' A branch number of 0 or 1 leaves the count box editable; for example 2 disables it.
        If (DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1) Then
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
        Else
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False
        End If

        ' The trimmed count is kept in the shared yuso_kosu field.
        yuso_kosu = tempData.Head.yuso_kosu.Trim

        '差出人が設定されている場合には設定区分を入力不可とする
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)
        'プリント無しのチェック
        SetPrintNoCheck(True)
        m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False

        '20170705 不在持戻し0回対応
        m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()

        'ページ読込時のテンプレート設定チェック
        dtDtlCnf = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        ' When a template configuration exists for this member, PC, user and YUPACK_KANYI, only
        ' Clear is enabled; otherwise only Set is, so exactly one of the two buttons is active.
        If dtDtlCnf.Rows.Count > 0 Then
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If
        '20161122 No.074の対応
        '2017/02/06 No．211の対応
        SetConveniEnabled()
        ShiteibasyoCheck()
        ' Taken last, after all view setup, so the next "next" compares against what the user
        ' actually saw.
        GetData(compareRow, 2)
        Return True

    End Function

End Class
