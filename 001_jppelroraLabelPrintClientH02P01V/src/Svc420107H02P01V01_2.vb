' Connects a shipment-entry form to stored shipment records: it fills the form's controls from a
' database row or an in-memory record, enables or disables controls to match the chosen mail type,
' cash-on-delivery, registered or security service and pickup place, and reads the controls back
' into a record for insert or update. SetPageData loads the row for this machine and page number,
' SetFormData fills the controls, the check methods then adjust them, and GetData takes a snapshot
' into compareRow. On the next page move a fresh GetData is compared with that snapshot so the
' user can be asked before leaving unsaved edits. compareRow also holds fare amounts and JIS codes
' that GetData copies into every record it builds.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' ゆうパック出荷登録２サービスクラス
''' </summary>
''' <remarks></remarks>
Public Class Svc420107H02P01V01_2

    Inherits ServiceBase

    ''' <summary>
    ''' The one form this service reads and writes; it is set once in the constructor, so a service
    ''' instance always works on the same form.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_2
    ''' <summary>
    ''' Used here only for its CompareRow method, which SetPageData calls to tell whether the form
    ''' differs from the last baseline.
    ''' </summary>
    Private T070DpcPlnTrxHerEntity As T070DpcPlnTrxHer
    ''' <summary>
    ''' Filled only by SetFormData in ProcessMode "2" from the loaded row's kanri_no, meisai_no and
    ''' meisai_eda_no. UpdateData uses these keys when the piece count has not changed, so an update
    ''' is expected to follow a page load. Until such a load its fields hold Nothing.
    ''' </summary>
    Protected stKeys As stKey     ''主キーデータ    

    ''' <summary>
    ''' 複数行扱いのデータが一致するか判断するための比較用データ
    ''' </summary>
    ''' <remarks></remarks>
    Private compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_2)
        ' The form reference is stored before anything else, because every other method
        ' dereferences m_form.
        m_form = argForm
        Me.T070DpcPlnTrxHerEntity = New T070DpcPlnTrxHer()
    End Sub

    ''' <summary>
    ''' ヘッダーニデータをセットする
    ''' </summary>
    Public Overloads Sub SetHeadData()

        With m_form
            ' Shows the login user id from Heads and the form's FORM_NM constant in the form's
            ' header labels.
            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_2.FORM_NM
        End With
    End Sub

    ''' <summary>
    ''' テンプレート一覧ページデータをセットする
    ''' </summary>
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_2, ByVal argProcessMode As Integer)
        '表示内容を取得
        Dim dtHead As DataTable = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString())
        ' Both queries key on the template combo's current value, so a template must be selected
        ' before this is called; calling ToString on a Nothing SelectedValue would throw.
        Dim dtDetail As DataTable = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString())

        '画面に表示
        If dtHead.Rows.Count > 0 Then
            ' Mode "1" marks template loading: SetFormData leaves stKeys untouched and applies the
            ' honorific defaulting rule, instead of copying the stored honorific as it does in
            ' mode "2".
            SetFormData(dtHead, dtDetail, "1")
        End If

        'テンプレート設定をセット
        SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))
        ' Only process mode 1 clears the header data afterwards; any other mode keeps what
        ' SetFormData wrote.
        If argProcessMode = 1 Then
            ClearHeadData(m_form)
        End If

        'ログインボタン表示
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

    End Sub

    ''' <summary>
    ''' ページデータをセットする
    ''' </summary>
    ''' <param name="NowPage">0：新規（一件もまだ登録していない場合) 0以外の場合：登録した後表示している情報を取得する場合</param>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_2, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' Delegates with changeFormFlag False and LoginAndNextFlg False. The flag is passed as a
        ' literal, so the caller never sees it set, and for type "2" the unsaved-change prompt
        ' stays active.
        Return SetPageData(fnc, NowPage, type, False, False)
    End Function

    ''' <summary>
    ''' ページデータをセットする
    ''' </summary>
    ''' <param name="type">0：新規（一件もまだ登録していない場合) 0以外の場合：登録した後表示している情報を取得する場合</param>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_2, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean

        '-------------------------------------------------------------------------
        ' 画面に入力されたデータ
        Dim compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' This local compareRow hides the field of the same name: the current form is read here in
        ' comparison mode (argFlg 2), while Me.compareRow is the baseline taken after the last
        ' load, insert or update.
        GetData(compareRow, 2)
        ' The prompt is shown only for type "2" when the call does not come from login-and-next.
        ' If the user cancels, the method returns False before any query runs, so the form and the
        ' baseline are left unchanged.
        If type = "2" And Not LoginAndNextFlg Then
            If Not T070DpcPlnTrxHerEntity.CompareRow(Me.compareRow, compareRow) Then
                Dim dlgResult As DialogResult = MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage("I0742010007"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dlgResult = DialogResult.Cancel Then
                    Return False
                End If
            End If
        End If
        '-------------------------------------------------------------------------

        'テーブル作成
        Dim dtHead As DataTable = EntTemplate.SelectHeadData(SystemContext.MachineId, NowPage)
        ' No row for this machine and page returns False without touching the form. Any
        ' unsaved-change prompt has already been answered by this point.
        If dtHead.Rows.Count <= 0 Then
            Return False
        End If
        Dim drHead As DataRow = dtHead.Rows(0)
        ' The detail rows are looked up by the head row's kanri_no, and only the first head row is
        ' used.
        Dim dtDetail As DataTable = EntTemplate.SelectDetailData(DBHelper.GetString(drHead.Item("kanri_no")))
        Dim tpl_no As String = DBHelper.GetString(drHead.Item("template_no"))

        '入力区分が捺印の場合にゆうパックに変更する
        If type = "2" AndAlso ChangeForm(YUBIAN_KANYI, DBHelper.GetString(drHead.Item("input_kbn")), m_form, NowPage) Then
            ' When ChangeForm reports that the row's input_kbn belongs on another screen, the
            ' method sets changeFormFlag and returns True without filling this form. The caller
            ' must check the flag to tell this outcome from a normal load.
            changeFormFlag = True
            Return True
        End If

        '画面表示
        SetFormData(dtHead, dtDetail, "2")

        '一覧データ取得
        Dim T070DpcPlnTrxDataTmp As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetTemplateData reads the form into tempData with argFlg 1 and returns that same object.
        ' The variable therefore refers to the shared tempData, and SetView receives the record
        ' that later inserts and updates reuse.
        T070DpcPlnTrxDataTmp = GetTemplateData()
        m_form.Ucl420107H02P01V01_Value_031.SetView(T070DpcPlnTrxDataTmp)

        'テンプレート設定
        If Not tpl_no = "" Then
            '※テンプレート表示変更の為変更 [テンプレートコンボボックス変更 20140604]
            Me.m_form.cmbTemplate.SelectedValue = tpl_no
        Else
            ' A row without a template number selects the first combo entry, so the setting lookup
            ' below still runs against a defined selection.
            Me.m_form.cmbTemplate.SelectedIndex = 0
        End If
        'テンプレート設定をセット
        SetTemplateSetting(tpl_no)

        ' SetTempData runs after the template settings have been applied, so the record it
        ' prepares matches the controls as they now stand.
        SetTempData(dtHead, dtDetail)

        ' maxPage is the number of rows stored for this machine. Both the navigation buttons and
        ' the header page display use it together with NowPage.
        Dim maxPage As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)

        'ページングナビゲーションの操作
        fnc.SetNavigationStatus(maxPage, NowPage)

        ' Updates the header's page display with the current page and total, using the base
        ' overload that takes the form.
        SetHeadData(m_form, maxPage, NowPage)

        '本宛人チェックボックスの活性／非活性設定
        MotochakuCheck()

        '郵便物区分選択時のチェック処理
        YubinCheck()

        'メールチェック
        SetMailEnable()
        'プリントNoの活性・非活性のチェック
        SetPrintNoCheck()

        ' The loaded piece count is remembered trimmed. UpdateData compares it with the form's
        ' count to decide whether to ask about a merge, and GetData uses it to decide whether
        ' recipient fields take part in comparison.
        yuso_kosu = tempData.Head.yuso_kosu.Trim()

        ' The recipient panel is re-enabled before CheckKyokudome, so that check starts from
        ' enabled controls and decides the in-office pickup state on its own.
        m_form.Ucl420107H02P01V01_Value_04_011.SetControlsEnable(True)

        m_form.Ucl420107H02P01V01_Value_04_011.CheckKyokudome()

        'テンプレート設定ボタンとテンプレート解除ボタンの活性非活性
        Dim tplData As DataTable = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        ' A stored template setting for this member, PC, user and YUPACK_KANYI enables only the
        ' clear button; without one, only the set button is enabled. Exactly one of the two is
        ' active after a load.
        If tplData.Rows.Count > 0 Then
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If

        '指定場所選択時のチェック処理
        ShiteibasyoCheck()

        ' The baseline must be taken after the form is filled and after MotochakuCheck,
        ' YubinCheck, SetMailEnable, SetPrintNoCheck and ShiteibasyoCheck have run, because
        ' those checks rewrite radio, combo and text values. A baseline taken earlier would
        ' differ from the form and trigger the prompt on every page move.
        GetData(Me.compareRow, 2)

        ' True tells the caller that the page was shown and the baseline was refreshed.
        Return True
    End Function

    ''' <summary>
    ''' 取得項目を格納
    ''' </summary>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)

        ' Callers check the row count before calling, and Rows(0) would throw on an empty table.
        Dim drHead As DataRow = dtHead.Rows(0)

        ' Only history rows (mode "2") carry the primary keys that a later update needs; in
        ' template mode the previous keys are kept.
        If ProcessMode = "2" Then         '単項目以外が履歴参照では主キーとなる
            stKeys.kanri_no = DBHelper.GetString(drHead.Item("kanri_no"))
            stKeys.meisai_no = DBHelper.GetString(drHead.Item("meisai_no"))
            stKeys.meisai_eda_no = DBHelper.GetString(drHead.Item("meisai_eda_no"))
        End If

        '取得項目を格納
        With Me.m_form.Ucl420107H02P01V01_Value_011
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(drHead.Item("haisoyoteidd_ymd"))
            ' A stored time code equal to YUPACK_KANYI selects button 1, and any other value,
            ' empty included, selects button 2. GetData maps button 1 back to YUPACK_KANYI and
            ' otherwise writes YUBIAN_KANYI, so a round trip always yields one of those two codes.
            If DBHelper.GetString(drHead.Item("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_02_011

            'ゆうパック項目
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "1" Then
                ' Each mail type value selects its own radio button. A value outside the listed
                ' codes, such as "4" or empty, leaves the mail type buttons as they were.
                .rdoYubin_sbt1.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "2" Then
                .rdoYubin_sbt1.Checked = True
                .rdoYubin_sbt2.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "3" Then
                .rdoYubin_sbt3.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "5" Then
                .rdoYubin_sbt5.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "6" Then
                .rdoYubin_sbt6.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "7" Then
                .rdoYubin_sbt7.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "8" Then
                .rdoYubin_sbt8.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("yubin_sbt")) = "9" Then
                .rdoYubin_sbt9.Checked = True
            End If
            ' Only "0" means no cash-on-delivery; any other stored value, empty included, selects
            ' the cash-on-delivery button.
            If DBHelper.GetString(drHead.Item("daibiki_sbt")) = "0" Then
                .rdoDaibiki_sbt0.Checked = True
            Else
                .rdoDaibiki_sbt1.Checked = True
            End If
            ' Values "0" to "3" each select their button; any other value leaves the registered or
            ' security buttons unchanged.
            If DBHelper.GetString(drHead.Item("kakitome_security_sbt")) = "0" Then
                .rdoKakitome_security_sbt0.Checked = True
            End If
            If DBHelper.GetString(drHead.Item("kakitome_security_sbt")) = "1" Then
                .rdoKakitome_security_sbt1.Checked = True
            End If

            If DBHelper.GetString(drHead.Item("kakitome_security_sbt")) = "2" Then
                .rdoKakitome_security_sbt2.Checked = True
            End If

            If DBHelper.GetString(drHead.Item("kakitome_security_sbt")) = "3" Then
                .rdoKakitome_security_sbt3.Checked = True
            End If

            .txtSongaiyosyo_amn.Text = DBHelper.GetString(drHead.Item("songaiyosyo_amn"))

        End With

        With m_form.Ucl420107H02P01V01_Value_031
            ' Each amount goes both to a text box or label and to a decimal field of the user
            ' control. Labels use the "#,##0" format, so 1234 shows as "1,234", and GetData later
            ' reads the decimal fields, not the labels.
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(drHead.Item("daibiki_shinadai_kingaku"))
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(drHead.Item("daibiki_shinashohizei_kingaku"))
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(drHead.Item("daibiki_shinadai_kingaku"))
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(drHead.Item("daibiki_shinakazei_kingaku"))
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(drHead.Item("daibiki_shinainshizei_kingaku"))
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(drHead.Item("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(drHead.Item("daibiki_shinasokin_kingaku"))
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(drHead.Item("daibiki_shinasokin_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(drHead.Item("daibiki_shinasokin_amn"))
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(drHead.Item("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_04_011
            '郵便番号を編集してからセット
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_zip"))
            ' The recipient postal code is looked up in the sort-number table. On a hit, parts
            ' "12", "345" and "67" give the label "12-345-67" and shiwake_no "1234567", plus the
            ' delivery office name and code. On a miss all four are cleared, so values from the
            ' previous record do not remain.
            Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            If dtSortNo.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = dtSortNo.Rows(0)("SrtNumTmnNum").ToString() & "-" & dtSortNo.Rows(0)("SrtNumDlvStoNum").ToString() & "-" & dtSortNo.Rows(0)("SrtNumDlvStoSrt").ToString()
                .lblHaitatsuten_nm.Text = dtSortNo.Rows(0)("OfficeName").ToString()
                .shiwake_no = dtSortNo.Rows(0)("SrtNumTmnNum").ToString() & dtSortNo.Rows(0)("SrtNumDlvStoNum").ToString() & dtSortNo.Rows(0)("SrtNumDlvStoSrt").ToString()
                .haiten_cd = dtSortNo.Rows(0)("DlvOBsCod").ToString()
            Else
                .lblShiwake_no_barcode.Text = String.Empty '仕分け番号バーコード
                .lblHaitatsuten_nm.Text = String.Empty 'ラベル表示：配達店
                .shiwake_no = String.Empty '仕分け番号
                .haiten_cd = String.Empty '配達店CD
            End If
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_adr1"))
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_adr2"))
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_adr3"))
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku1_nm"))
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku2_nm"))
            'インポートで郵便ロゴ付のチェックでない場合はインポートデータを使用しない [2014/05/28 追加対応]
            If ProcessMode = "1" Then
                ' In template mode an empty stored honorific defaults to "0" when input_kbn is "B"
                ' and to an empty selection otherwise; a non-empty stored value is used as is. In
                ' history mode the stored value is always copied.
                If DBHelper.GetString(drHead.Item("todoke_keisho_kbn")).Trim() = "" Then
                    If DBHelper.GetString(drHead.Item("input_kbn")).Trim() = "B" Then
                        .cmbTodoke_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbTodoke_keisho_kbn.SelectedValue = ""
                    End If
                Else
                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(drHead.Item("todoke_keisho_kbn"))
                End If
            Else
                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(drHead.Item("todoke_keisho_kbn"))
            End If
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_key_cd"))
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(drHead.Item("todoke_kokyaku_tel"))
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(drHead.Item("todoke_mail1_adr"))
            If DBHelper.GetString(drHead.Item("todoke_kyokudome_kbn")) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If
            ' The text box named for the pickup postal code receives the office name, and the
            ' hidden fields keep the pickup address and postal code. GetData reads them back the
            ' same way round, so the values survive a round trip.
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(drHead.Item("todoke_kyokudome_shiten_nm"))
            .todoke_kyokudome_adr = DBHelper.GetString(drHead.Item("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(drHead.Item("todoke_kyokudome_zip"))
            ' The pickup address is shown in parentheses, so "X" appears as "(X)"; an empty or
            ' Nothing address clears the label.
            Dim todoke_kyokudome As String = DBHelper.GetString(drHead.Item("todoke_kyokudome_adr"))
            If Not String.IsNullOrEmpty(todoke_kyokudome) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", todoke_kyokudome)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_05_011
            If DBHelper.GetString(drHead.Item("goirai_riyo_doitsu_kbn")) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_zip"))
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_adr1"))
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_adr2"))
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_adr3"))
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku1_nm"))
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku2_nm"))
            ' Hyphens and underscores left by the input mask are removed before the lookup, so
            ' "123-4567" becomes "1234567". The JIS code found is stored through setGoiraiJisCd in
            ' compareRow, and a miss stores an empty string there.
            Dim postNumber As String = .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
            Dim sortNo As DataTable = T021SortNo.FindByPrimaryKey(postNumber)
            If sortNo.Rows.Count > 0 Then
                setGoiraiJisCd(sortNo.Rows(0)("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If
            'インポートで郵便ロゴ付のチェックでない場合はインポートデータを使用しない [2014/05/28 追加対応]
            If ProcessMode = "1" Then
                ' Uses the same template-mode honorific defaulting as the recipient side.
                If DBHelper.GetString(drHead.Item("goirai_keisho_kbn")).Trim() = "" Then
                    If DBHelper.GetString(drHead.Item("input_kbn")).Trim() = "B" Then
                        .cmbGoirai_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbGoirai_keisho_kbn.SelectedValue = ""
                    End If
                Else
                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(drHead.Item("goirai_keisho_kbn"))
                End If
            Else
                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(drHead.Item("goirai_keisho_kbn"))
            End If

            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_key_cd"))
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(drHead.Item("goirai_kokyaku_tel"))
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(drHead.Item("goirai_mail1_adr"))

            ' Only "1" selects the delivery notice option; any other stored value selects "no
            ' notice".
            If DBHelper.GetString(drHead.Item("goirai_todokemail_kbn")) = "1" Then
                .rdoGoirai_todokemail_kbn1.Checked = True
            Else
                .rdoGoirai_todokemail_kbn0.Checked = True
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_07_011
            'Grid表示ではなく、dtDetailから１行取得
            If dtDetail.Rows.Count > 0 Then

                ' Only the first detail row is shown, and it goes into hidden product fields of
                ' the control. With no detail row, these fields keep whatever they held before.
                .shohin_cd = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_cd"))
                .shohin_nm = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_nm"))
                .shohin_suryo = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_suryo"))
                .shohin_jyuryo = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_jyuryo"))
                .shohin_tanka = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_tanka"))
                .shohin_kingaku = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_kingaku"))
                .txtShohin_nm.Text = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_nm"))
                .tax_rate_kbn = DBHelper.GetString(dtDetail.Rows(0).Item("tax_rate_kbn")).Trim()
                .shohin_biko01 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko01"))
                .shohin_biko02 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko02"))
                .shohin_biko03 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko03"))
                .shohin_biko04 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko04"))
                .shohin_biko05 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko05"))
                .shohin_biko06 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko06"))
                .shohin_biko07 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko07"))
                .shohin_biko08 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko08"))
                .shohin_biko09 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko09"))
                .shohin_biko10 = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_biko10"))
            End If


            .txtJyuchu_no.Text = DBHelper.GetString(drHead.Item("jyuchu_no"))
            .txtShohin_jyuryo_amn.Text = DBHelper.GetString(drHead.Item("shohin_jyuryo_amn"))
            '定形外企画外のチェックボックス
            If DBHelper.GetString(drHead.Item("field_yobi03")) = "1" Then
                ' YuuMailKikakugaiFlag becomes "1" only when the irregular-size flag is set and
                ' mail type button 1 is checked. It depends on the mail type radios set earlier in
                ' this method, so this block must stay after them.
                .chkTeikeigaiKikakugai_Flg.Checked = True
                If m_form.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt1.Checked = True Then
                    m_form.YuuMailKikakugaiFlag = "1"
                Else
                    m_form.YuuMailKikakugaiFlag = "0"
                End If

            Else
                .chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.YuuMailKikakugaiFlag = "0"
            End If

            ' size_kbn drives the thickness combo and field_yobi07 holds the order date; GetData
            ' writes both back into the same fields.
            .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(drHead.Item("size_kbn"))
            .txtOrder_ymd.Text = DBHelper.GetString(drHead.Item("field_yobi07"))

        End With

        With m_form.Ucl420107H02P01V01_Value_08_011
            ' "1" ticks the delivery designation box; any other code, such as "6", is placed in
            ' the additional-service combo. GetData reverses this: the box gives "1", an enabled
            ' time-zone combo gives "3", and add-service codes "6", "7" or "8" are kept.
            If DBHelper.GetString(drHead.Item("haitatsushitei_sbt")) = "1" Then
                .chkHaitatsushitei_sbt.Checked = True
            Else
                .chkHaitatsushitei_sbt.Checked = False
                .CmbAddService.SelectedValue = DBHelper.GetString(drHead.Item("haitatsushitei_sbt"))
            End If
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(drHead.Item("haitatsushitei_ymd"))
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(drHead.Item("haitatsushitei_zon_kbn"))
            'ソートキー
            m_cvs_hanbetsu_cd = "0"
            ' The remembered place codes are reset before branching. Code "6" fills the place
            ' combos, and "0" clears them. Any other code has no control to show it, so it is kept
            ' in these fields and GetData writes it back unchanged; for example, code "3" with its
            ' shop codes passes through as stored.
            m_cvs_gyosya_cd = ""
            m_cvs_cvs_cd = ""
            m_cvs_tenpo_cd = ""

            If DBHelper.GetString(drHead.Item("cvs_hanbetsu_cd")) = "6" Then
                'コンビニチェック有（コンビニフラグがTRUE）ならコンビニを設定
                .chkShiteibasyo_Flg.Checked = True
                .cmbShiteibasyo_kibou1.SelectedValue = DBHelper.GetString(drHead.Item("cvs_gyosya_cd"))
                .cmbShiteibasyo_kibou2.SelectedValue = DBHelper.GetString(drHead.Item("cvs_cvs_cd"))
                .cmbShiteibasyo_chime.SelectedValue = DBHelper.GetString(drHead.Item("cvs_tenpo_cd"))
            ElseIf DBHelper.GetString(drHead.Item("cvs_hanbetsu_cd")) = "0" Then
                .chkShiteibasyo_Flg.Checked = False
                .cmbShiteibasyo_kibou1.SelectedValue = ""
                .cmbShiteibasyo_kibou2.SelectedValue = ""
                .cmbShiteibasyo_chime.SelectedValue = ""
            Else
                .chkShiteibasyo_Flg.Checked = False
                m_cvs_hanbetsu_cd = DBHelper.GetString(drHead.Item("cvs_hanbetsu_cd"))
                m_cvs_gyosya_cd = DBHelper.GetString(drHead.Item("cvs_gyosya_cd"))
                m_cvs_cvs_cd = DBHelper.GetString(drHead.Item("cvs_cvs_cd"))
                m_cvs_tenpo_cd = DBHelper.GetString(drHead.Item("cvs_tenpo_cd"))
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_09_011
            ' These locals hold the stored fare breakdown as 64-bit integers; only three derived
            ' values are shown.
            Dim unchin_amn As Int64 '運賃額
            Dim kihonryokin_amn As Int64 '基本料金額
            '割増額
            Dim warimashi_amn As Int64
            Dim sokutatsu_amn As Int64 '速達指定額
            Dim ryokin_unchin_amt As Int64 '郵便料金・運賃額
            '割引額
            Dim waribiki_amn As Int64
            'ゆうパック郵便票計
            Dim yuubinsyokei_amn As Int64
            Dim kakitome_amn As Int64 '書留額
            Dim daibiki_hikikae_amn As Int64 '代引引換額
            Dim sonota_amn As Int64 'その他額
            Dim ryosyu_amn As Int64 '領収額
            Dim tokushu_ryokin_amt As Int64 '特殊料金額
            Dim unchin_total_amt As Int64 '運賃総額

            unchin_amn = DBHelper.GetLong(drHead.Item("unchin_amn"))
            kihonryokin_amn = DBHelper.GetLong(drHead.Item("kihonryokin_amn"))
            warimashi_amn = DBHelper.GetLong(drHead.Item("warimashi_amn"))
            sokutatsu_amn = DBHelper.GetLong(drHead.Item("sokutatsushitei_amn"))
            waribiki_amn = DBHelper.GetLong(drHead.Item("waribiki_amn"))
            yuubinsyokei_amn = DBHelper.GetLong(drHead.Item("yuubinsyokei_amn"))
            kakitome_amn = DBHelper.GetLong(drHead.Item("kakitome_amn"))
            daibiki_hikikae_amn = DBHelper.GetLong(drHead.Item("daibiki_hikikae_amn"))
            sonota_amn = DBHelper.GetLong(drHead.Item("sonota_amn"))
            ryosyu_amn = DBHelper.GetLong(drHead.Item("ryosyu_amn"))

            ' The special charge is surcharge plus registered fee plus cash-on-delivery fee minus
            ' discount. For example, 100 + 430 + 260 - 50 gives 740. A discount larger than the
            ' fees gives a negative figure, such as "-50". The total shown is the receipt amount
            ' as stored.
            ryokin_unchin_amt = kihonryokin_amn    '郵便料金・運賃額は＝基本料金額
            tokushu_ryokin_amt = warimashi_amn + kakitome_amn + daibiki_hikikae_amn - waribiki_amn
            unchin_total_amt = ryosyu_amn

            ' With the "#,##0" format, 12345 shows as "12,345" and 0 as "0".
            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")

        End With

        With m_form.Ucl420107H02P01V01_Value_02_011
            ''プリント区分の設定
            If DBHelper.GetString(drHead.Item("print_no")).Trim().Equals(String.Empty) Then
                '新規入力:先頭行
                If ProcessMode = "2" Then
                    ' An empty print number in history mode sets an empty SelectedValue. In
                    ' template mode, when nothing or the first entry is selected and the combo is
                    ' enabled with exactly two items, index 1 is selected, which picks the only
                    ' real choice.
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(drHead.Item("print_no")).Trim()
                Else    '単項目以外が履歴参照では未選択
                    If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled = True Then
                        .cmbPrint_no.SelectedIndex = 1
                    End If
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(drHead.Item("print_no")).Trim()
            End If
        End With

        '【配送指定】配達指定時間帯欄が、取込時は押下なので、ここで表示設定 2011年12月6日
        Dim resultDate As DateTime = Date.Now
        Dim resultTime As String = String.Empty
        ' resultDate starts as the current time, but the label changes only when
        ' calculateSoutatsuDate reports success. It then shows "yyyy/MM/dd" followed by the time
        ' text it supplies.
        If calculateSoutatsuDate(dtHead, resultDate, resultTime) Then
            Me.m_form.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", resultDate, resultTime)
        End If

    End Sub

    ''' <summary>
    ''' EXCELデータ取込時に項目を格納する
    ''' 2012/09/27 サービス間のデータ連携
    ''' </summary>
    Public Sub SetFormData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        '取得項目を格納
        With Me.m_form.Ucl420107H02P01V01_Value_011
            ' Fills the same controls from an in-memory record. Unlike the DataTable overload, it
            ' never sets stKeys, the irregular-mail flag or the remembered place codes, and it
            ' copies honorifics without defaulting.
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(argData.Head.haisoyoteidd_ymd)
            If DBHelper.GetString(argData.Head.haisoyoteitime_kbn) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_02_011

            'ゆうパック項目
            If DBHelper.GetString(argData.Head.yubin_sbt) = "1" Then
                ' A mail type value that is not listed leaves the radios unchanged, as in the
                ' DataTable overload.
                .rdoYubin_sbt1.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "2" Then
                .rdoYubin_sbt2.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "3" Then
                .rdoYubin_sbt3.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "5" Then
                .rdoYubin_sbt5.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "6" Then
                .rdoYubin_sbt6.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "7" Then
                .rdoYubin_sbt7.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "8" Then
                .rdoYubin_sbt8.Checked = True
            End If
            If DBHelper.GetString(argData.Head.yubin_sbt) = "9" Then
                .rdoYubin_sbt9.Checked = True
            End If

            'データ連携：代引サービスの対応 2013/01/04
            '代引サービス区分が0、またはNULLの場合は代引き無し、それ以外は代引き有を選択する。
            If DBHelper.GetString(argData.Head.daibiki_sbt) = "0" OrElse argData.Head.daibiki_sbt Is Nothing Then
                ' Both "0" and a Nothing field select no cash-on-delivery; every other value
                ' selects cash-on-delivery.
                .rdoDaibiki_sbt0.Checked = True
            Else
                .rdoDaibiki_sbt1.Checked = True
            End If

            'データ連携：書留、セキュリティサービスの対応 2013/01/04
            If DBHelper.GetString(argData.Head.kakitome_security_sbt) = "1" Then
                ' Any value other than "1" to "3", empty included, falls through to button 0, so a
                ' record always leaves exactly one security option selected.
                .rdoKakitome_security_sbt1.Checked = True
            ElseIf DBHelper.GetString(argData.Head.kakitome_security_sbt) = "2" Then
                .rdoKakitome_security_sbt2.Checked = True
            ElseIf DBHelper.GetString(argData.Head.kakitome_security_sbt) = "3" Then
                .rdoKakitome_security_sbt3.Checked = True
            Else
                .rdoKakitome_security_sbt0.Checked = True
            End If

            .txtSongaiyosyo_amn.Text = DBHelper.GetString(argData.Head.songaiyosyo_amn)

        End With

        With m_form.Ucl420107H02P01V01_Value_031
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinadai_kingaku)
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinashohizei_kingaku)
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinadai_kingaku)
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinakazei_kingaku)
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku)
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku)
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn)
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn).ToString("#,##0")
        End With

        With Me.m_form.Ucl420107H02P01V01_Value_04_011
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_zip)
            Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            If dtSortNo.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = dtSortNo.Rows(0)("SrtNumTmnNum").ToString() & "-" & dtSortNo.Rows(0)("SrtNumDlvStoNum").ToString() & "-" & dtSortNo.Rows(0)("SrtNumDlvStoSrt").ToString()
                .lblHaitatsuten_nm.Text = dtSortNo.Rows(0)("OfficeName").ToString()
                .shiwake_no = dtSortNo.Rows(0)("SrtNumTmnNum").ToString() & dtSortNo.Rows(0)("SrtNumDlvStoNum").ToString() & dtSortNo.Rows(0)("SrtNumDlvStoSrt").ToString()
                .haiten_cd = dtSortNo.Rows(0)("DlvOBsCod").ToString()
            Else
                .lblShiwake_no_barcode.Text = String.Empty '仕分け番号バーコード
                .lblHaitatsuten_nm.Text = String.Empty 'ラベル表示：配達店
                .shiwake_no = String.Empty '仕分け番号
                .haiten_cd = String.Empty '配達店CD
            End If
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr1)
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr2)
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr3)
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku1_nm)
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku2_nm)
            ' The honorific is copied as given, with no input_kbn-based default.
            Me.m_form.Ucl420107H02P01V01_Value_04_011.cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.todoke_keisho_kbn)

            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_key_cd)
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_tel)
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(argData.Head.todoke_mail1_adr)
            If DBHelper.GetString(argData.Head.todoke_kyokudome_kbn) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(argData.Head.todoke_kyokudome_shiten_nm)
            .todoke_kyokudome_adr = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            .todoke_kyokudome_zip = DBHelper.GetString(argData.Head.todoke_kyokudome_zip)
            Dim todoke_kyokudome As String = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            If Not String.IsNullOrEmpty(todoke_kyokudome) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", todoke_kyokudome)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_05_011
            If DBHelper.GetString(argData.Head.goirai_riyo_doitsu_kbn) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_zip)
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr1)
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr2)
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr3)
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku1_nm)
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku2_nm)
            .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.goirai_keisho_kbn)
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_key_cd)
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_tel)
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(argData.Head.goirai_mail1_adr)
            If DBHelper.GetString(argData.Head.goirai_todokemail_kbn) = "1" Then
                .rdoGoirai_todokemail_kbn1.Checked = True
            Else
                .rdoGoirai_todokemail_kbn0.Checked = True
            End If

            Dim postNumber As String = .txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
            Dim sortNo As DataTable = T021SortNo.FindByPrimaryKey(postNumber)
            If sortNo.Rows.Count > 0 Then
                setGoiraiJisCd(sortNo.Rows(0)("JISCD").ToString())
            Else
                setGoiraiJisCd(String.Empty)
            End If


        End With

        With m_form.Ucl420107H02P01V01_Value_07_011
            If Not argData.Detail Is Nothing AndAlso argData.Detail.Count > 0 Then
                ' Each pass overwrites the same hidden fields, so with three detail entries the
                ' third one's product remains. Every entry in the ArrayList must be a
                ' T070DpcPlnTrxBDw, or the For Each conversion throws.
                For Each detailData As T070DpcPlnTrxBDw In argData.Detail
                    .shohin_cd = DBHelper.GetString(detailData.m_Detail.shohin_cd)
                    .shohin_nm = DBHelper.GetString(detailData.m_Detail.shohin_nm)
                    .shohin_suryo = DBHelper.GetString(detailData.m_Detail.shohin_suryo)
                    .shohin_jyuryo = DBHelper.GetString(detailData.m_Detail.shohin_jyuryo)
                    .shohin_tanka = DBHelper.GetString(detailData.m_Detail.shohin_tanka)
                    .shohin_kingaku = DBHelper.GetString(detailData.m_Detail.shohin_kingaku)
                    .tax_rate_kbn = DBHelper.GetString(detailData.m_Detail.tax_rate_kbn).Trim()
                    .txtShohin_nm.Text = DBHelper.GetString(detailData.m_Detail.shohin_nm)
                    .shohin_biko01 = DBHelper.GetString(detailData.m_Detail.shohin_biko01)
                    .shohin_biko02 = DBHelper.GetString(detailData.m_Detail.shohin_biko02)
                    .shohin_biko03 = DBHelper.GetString(detailData.m_Detail.shohin_biko03)
                    .shohin_biko04 = DBHelper.GetString(detailData.m_Detail.shohin_biko04)
                    .shohin_biko05 = DBHelper.GetString(detailData.m_Detail.shohin_biko05)
                    .shohin_biko06 = DBHelper.GetString(detailData.m_Detail.shohin_biko06)
                    .shohin_biko07 = DBHelper.GetString(detailData.m_Detail.shohin_biko07)
                    .shohin_biko08 = DBHelper.GetString(detailData.m_Detail.shohin_biko08)
                    .shohin_biko09 = DBHelper.GetString(detailData.m_Detail.shohin_biko09)
                    .shohin_biko10 = DBHelper.GetString(detailData.m_Detail.shohin_biko10)
                Next
            End If

            .txtJyuchu_no.Text = DBHelper.GetString(argData.Head.jyuchu_no)
            .txtShohin_jyuryo_amn.Text = DBHelper.GetString(argData.Head.shohin_jyuryo_amn)
            '定形外企画外のチェックボックス
            If DBHelper.GetString(argData.Head.field_yobi03) = "1" Then
                ' Only the checkbox follows field_yobi03 here; YuuMailKikakugaiFlag is left as it
                ' was.
                .chkTeikeigaiKikakugai_Flg.Checked = True
            Else
                .chkTeikeigaiKikakugai_Flg.Checked = False
            End If

            .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(argData.Head.size_kbn)
            .txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07)

        End With

        With m_form.Ucl420107H02P01V01_Value_08_011
            ' Same rule as the DataTable overload: "1" ticks the box, and any other code goes to
            ' the additional-service combo.
            If DBHelper.GetString(argData.Head.haitatsushitei_sbt) = "1" Then
                .chkHaitatsushitei_sbt.Checked = True
            Else
                .chkHaitatsushitei_sbt.Checked = False
                .CmbAddService.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_sbt)
            End If

            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(argData.Head.haitatsushitei_ymd)

            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_zon_kbn)

        End With

        With m_form.Ucl420107H02P01V01_Value_09_011
            Dim unchin_amn As Int64 '運賃額
            Dim kihonryokin_amn As Int64 '基本料金額
            '割増額
            Dim warimashi_amn As Int64
            Dim sokutatsu_amn As Int64 '速達指定額
            Dim ryokin_unchin_amt As Int64 '郵便料金・運賃額
            '割引額
            Dim waribiki_amn As Int64
            'ゆうパック郵便票計
            Dim yuubinsyokei_amn As Int64
            Dim kakitome_amn As Int64 '書留額
            Dim daibiki_hikikae_amn As Int64 '代引引換額
            Dim sonota_amn As Int64 'その他額
            Dim ryosyu_amn As Int64 '領収額
            Dim tokushu_ryokin_amt As Int64 '特殊料金額
            Dim unchin_total_amt As Int64 '運賃総額

            unchin_amn = DBHelper.GetLong(argData.Head.unchin_amn)
            kihonryokin_amn = DBHelper.GetLong(argData.Head.kihonryokin_amn)
            warimashi_amn = DBHelper.GetLong(argData.Head.warimashi_amn)
            sokutatsu_amn = DBHelper.GetLong(argData.Head.sokutatsushitei_amn)
            waribiki_amn = DBHelper.GetLong(argData.Head.waribiki_amn)
            yuubinsyokei_amn = DBHelper.GetLong(argData.Head.yuubinsyokei_amn)
            kakitome_amn = DBHelper.GetLong(argData.Head.kakitome_amn)
            daibiki_hikikae_amn = DBHelper.GetLong(argData.Head.daibiki_hikikae_amn)
            sonota_amn = DBHelper.GetLong(argData.Head.sonota_amn)
            ryosyu_amn = DBHelper.GetLong(argData.Head.ryosyu_amn)

            ryokin_unchin_amt = kihonryokin_amn    '郵便料金・運賃額は＝基本料金額
            tokushu_ryokin_amt = warimashi_amn + kakitome_amn + daibiki_hikikae_amn - waribiki_amn
            unchin_total_amt = ryosyu_amn

            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")


        End With

        With m_form.Ucl420107H02P01V01_Value_02_011
            ' プリント区分の設定
            If DBHelper.GetString(argData.Head.print_no).Trim().Equals(String.Empty) Then
                ' Unlike the DataTable overload there is no mode split: an empty print number
                ' picks index 1 under the same two-item condition.
                If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled = True Then
                    .cmbPrint_no.SelectedIndex = 1
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(argData.Head.print_no).Trim()
            End If

        End With

        '【配送指定】配達指定時間帯欄が、取込時は押下なので、ここで表示設定 2011年12月6日
        Dim resultDate As DateTime = Date.Now
        Dim resultTime As String = String.Empty
        ' Uses the overload that takes a record, with the same success-only label update.
        If calculateSoutatsuDate(argData, resultDate, resultTime) Then
            Me.m_form.Ucl420107H02P01V01_Value_08_011.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", resultDate, resultTime)
        End If
    End Sub


    ''' <summary>
    ''' テンプレート設定値をセット
    ''' </summary>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)
        'テンプレート設定の検索
        Dim dtTpl As DataTable = EntTemplate.SelectSettingData(tpl_id)
        ' With no setting rows for the template, nothing changes. Otherwise the group-plus table
        ' is built from the rows and applied before control enablement is set from the same rows.
        If dtTpl.Rows.Count > 0 Then
            SetGroupPlus(m_form.Controls, InitGroupPlusTable(dtTpl))
            SetControlEnable(m_form.Controls, dtTpl)
        End If
    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    Public Overloads Sub ClearView()

        ' Besides the generic clear, this resets the last key codes and the decimal COD amount and
        ' clears the two user controls that hold non-visual fields. ClearLoginView does not reset
        ' the key codes or the decimal.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        m_form.LastGoirai_kokyaku_key_cd = String.Empty
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = 0
        m_form.Ucl420107H02P01V01_Value_07_011.ClearView()
    End Sub

    ''' <summary>
    ''' 連続データの入力クリア
    ''' </summary>
    Public Overloads Sub ClearContinuousView()

        ' The template's settings decide which controls a continuous entry clears. Without setting
        ' rows, only the print-number default and the place check run. The combo must have a
        ' selection, or ToString on Nothing throws.
        Dim dtTpl As DataTable = EntTemplate.SelectSettingData(m_form.cmbTemplate.SelectedValue.ToString())
        If dtTpl.Rows.Count > 0 Then
            ClearContinuousView(m_form.Controls, dtTpl)
        End If
        With m_form.Ucl420107H02P01V01_Value_02_011
            ''プリント区分の設定
            If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled = True Then
                .cmbPrint_no.SelectedIndex = 1
            End If
        End With

        '指定場所選択時のチェック処理
        ShiteibasyoCheck()

    End Sub

    ''' <summary>
    ''' ログインボタン押下時画面クリア
    ''' </summary>
    Public Sub ClearLoginView()

        ' Clears all controls and both user controls, but keeps the last key codes and the decimal
        ' COD amount that ClearView resets.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_07_011.ClearView()

    End Sub

    ''' <summary>
    ''' データ抽出
    ''' </summary>
    ''' <param name="T070DpcPlnTrxData">抽出データ</param>
    ''' <param name="argFlg">処理モード</param>
    ''' <remarks></remarks>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        ' Mode 1 reads everything for saving or template use. Mode 2 reads for comparison:
        ' template_no is cleared when nothing is selected, and recipient fields may be blanked.
        ' The target record is changed in place, and fields this method does not write keep their
        ' earlier values.
        Dim et2BDwData As T070DpcPlnTrxBDw

        ' A new list on every call keeps repeated reads from piling up detail entries; the list
        ' ends with one entry.
        T070DpcPlnTrxData.Detail = New ArrayList

        T070DpcPlnTrxData.Head.input_kbn = "2"
        'テンプレートNoの追加
        If Not m_form.cmbTemplate.SelectedValue Is Nothing Then
            ' In mode 1 with no template selected, template_no keeps whatever the reused record
            ' already held; only mode 2 forces it to Nothing below.
            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(m_form.cmbTemplate.SelectedValue)
        End If
        '追加処理（直前に登録画面にて何も登録せずに、履歴参照画面へ遷移し、「直前のテンプレート」ボタンを押下すると、
        '[input_kbn]にnullが設定されてしまうの障害）
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If
        T070DpcPlnTrxData.Head.meisai_no = "1"
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"

        With m_form.Ucl420107H02P01V01_Value_011

            ' Slashes are removed, so a date typed as yyyy/MM/dd is stored as eight digits.
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            If .rdoHaisoyoteitime_kbn1.Checked Then
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_02_011

            ' The checks run in order and a later checked button overwrites an earlier one. If
            ' none is checked, yubin_sbt keeps its earlier value in the record.
            If .rdoYubin_sbt1.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "1"
            End If
            If .rdoYubin_sbt2.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "2"
            End If
            If .rdoYubin_sbt3.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "3"
            End If
            If .rdoYubin_sbt5.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "5"
            End If
            If .rdoYubin_sbt6.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "6"
            End If
            If .rdoYubin_sbt7.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "7"
            End If
            If .rdoYubin_sbt8.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "8"
            End If
            ' This flag is "1" exactly when mail type 7 or 8 is checked, and "0" otherwise.
            If .rdoYubin_sbt7.Checked = True Or .rdoYubin_sbt8.Checked = True Then
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "1"
            Else
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "0"
            End If
            If .rdoYubin_sbt9.Checked = True Then
                T070DpcPlnTrxData.Head.yubin_sbt = "9"
            End If
            ' daibiki_matome_kbn always follows daibiki_sbt: "0" without cash-on-delivery and "1"
            ' with it.
            If .rdoDaibiki_sbt0.Checked = True Then
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_matome_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
                T070DpcPlnTrxData.Head.daibiki_matome_kbn = "1"
            End If
            If .rdoKakitome_security_sbt0.Checked = True Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            End If
            If .rdoKakitome_security_sbt1.Checked = True Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "1"
            End If
            If .rdoKakitome_security_sbt2.Checked = True Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If
            If .rdoKakitome_security_sbt3.Checked = True Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "3"
            End If
            '印刷NO。
            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(.cmbPrint_no.SelectedValue)
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")

        End With

        With m_form.Ucl420107H02P01V01_Value_031
            ' Thousands separators are removed, so "1,234" is stored as "1234". The other COD
            ' amounts come from the control's decimal fields through ToString.
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString()
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString()
        End With
        'データ連携：郵送個数が2個以上は配達先顧客情報制御 2012/04/17
        With m_form.Ucl420107H02P01V01_Value_04_011

            ' Recipient fields are left as Nothing only when all three hold: the read is for
            ' comparison (argFlg 2), the remembered piece count is 2 or more, and tempData
            ' carries a group code. The comparison then ignores recipient edits. Example:
            ' yuso_kosu "2" with a group code skips them, while "1" still compares them. With
            ' argFlg 1 the recipient is always read from the form.
            If Not (argFlg = 2 And DBHelper.GetInt(yuso_kosu) >= 2 And Not tempData.Head.todoke_group_cd = "") Then
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = .txtTodoke_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)

                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                '2011/6/9 データセット時に、htmlデコードしないように修正) 
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text
                ' IIf returns an Object, which GetString converts to "1" when the pickup box is
                ' ticked and to "0" otherwise.
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked = True, "1", "0"))
                '2012/03/23 追加：配達局情報保存用の隠し項目より参照されるように修正
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip
                ' The office name comes from the text box and the pickup address and postal code
                ' from hidden fields, mirroring SetFormData.
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr

                ' Sort number and office code come from the hidden fields that the postal code
                ' lookup filled, not from a new lookup.
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd
            Else
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = Nothing
                T070DpcPlnTrxData.Head.shiwake_no = Nothing
                T070DpcPlnTrxData.Head.haiten_cd = Nothing
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_05_011
            '2011/6/9 データセット時に、htmlデコードしないように修正) 
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked = True, "1", "0"))
            '2011/6/9 データセット時に、htmlデコードしないように修正) 
            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = .txtGoirai_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
            '2011/6/9 データセット時に、htmlデコードしないように修正) 追加）20120817
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
            '2011/6/9 データセット時に、htmlデコードしないように修正) 追加）20120817
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
            '2011/6/9 データセット時に、htmlデコードしないように修正) 追加）20120817
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
            '2011/6/9 データセット時に、htmlデコードしないように修正) 追加）20120817
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text
            ' Button 0 gives "0"; anything else, including neither button checked, gives "1".
            If .rdoGoirai_todokemail_kbn0.Checked Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
        End With

        'データ連携：商品選択を追加
        With m_form.Ucl420107H02P01V01_Value_07_011

            '初期表示
            'データ連携：商品選択を追加 （存在する場合のみ値を設定）
            et2BDwData = New T070DpcPlnTrxBDw


            ' Builds the single detail entry with meisai_no "0" from the product fields held in
            ' the control.
            et2BDwData.m_Detail.meisai_no = "0"
            et2BDwData.m_Detail.shohin_cd = DBHelper.GetString(.shohin_cd)
            et2BDwData.m_Detail.shohin_nm = DBHelper.GetString(.shohin_nm)
            et2BDwData.m_Detail.shohin_suryo = DBHelper.GetString(.shohin_suryo)
            et2BDwData.m_Detail.shohin_jyuryo = DBHelper.GetString(.shohin_jyuryo)
            et2BDwData.m_Detail.shohin_tanka = DBHelper.GetString(.shohin_tanka)
            et2BDwData.m_Detail.shohin_kingaku = DBHelper.GetString(.shohin_kingaku)
            et2BDwData.m_Detail.tax_rate_kbn = DBHelper.GetString(.tax_rate_kbn).Trim()

            ' When the product master has the code, its remarks replace those held on the form;
            ' when it has no row, the form's stored remarks are used.
            Dim dr As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(et2BDwData.m_Detail.shohin_cd, Nothing)
            If dr IsNot Nothing Then
                et2BDwData.m_Detail.shohin_biko01 = dr.Item("shohin_biko01").ToString()
                et2BDwData.m_Detail.shohin_biko02 = dr.Item("shohin_biko02").ToString()
                et2BDwData.m_Detail.shohin_biko03 = dr.Item("shohin_biko03").ToString()
                et2BDwData.m_Detail.shohin_biko04 = dr.Item("shohin_biko04").ToString()
                et2BDwData.m_Detail.shohin_biko05 = dr.Item("shohin_biko05").ToString()
                et2BDwData.m_Detail.shohin_biko06 = dr.Item("shohin_biko06").ToString()
                et2BDwData.m_Detail.shohin_biko07 = dr.Item("shohin_biko07").ToString()
                et2BDwData.m_Detail.shohin_biko08 = dr.Item("shohin_biko08").ToString()
                et2BDwData.m_Detail.shohin_biko09 = dr.Item("shohin_biko09").ToString()
                et2BDwData.m_Detail.shohin_biko10 = dr.Item("shohin_biko10").ToString()
            Else
                et2BDwData.m_Detail.shohin_biko01 = DBHelper.GetString(.shohin_biko01)
                et2BDwData.m_Detail.shohin_biko02 = DBHelper.GetString(.shohin_biko02)
                et2BDwData.m_Detail.shohin_biko03 = DBHelper.GetString(.shohin_biko03)
                et2BDwData.m_Detail.shohin_biko04 = DBHelper.GetString(.shohin_biko04)
                et2BDwData.m_Detail.shohin_biko05 = DBHelper.GetString(.shohin_biko05)
                et2BDwData.m_Detail.shohin_biko06 = DBHelper.GetString(.shohin_biko06)
                et2BDwData.m_Detail.shohin_biko07 = DBHelper.GetString(.shohin_biko07)
                et2BDwData.m_Detail.shohin_biko08 = DBHelper.GetString(.shohin_biko08)
                et2BDwData.m_Detail.shohin_biko09 = DBHelper.GetString(.shohin_biko09)
                et2BDwData.m_Detail.shohin_biko10 = DBHelper.GetString(.shohin_biko10)
            End If
            T070DpcPlnTrxData.Detail.Add(et2BDwData)

            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            ' Commas are removed from the weight, so "1,500" is stored as "1500".
            T070DpcPlnTrxData.Head.shohin_jyuryo_amn = .txtShohin_jyuryo_amn.Text.Replace(",", "")
            '定形外企画外のチェックボックス
            T070DpcPlnTrxData.Head.field_yobi03 = DBHelper.GetString(IIf(.chkTeikeigaiKikakugai_Flg.Checked = True, "1", "0"))
            T070DpcPlnTrxData.Head.size_kbn = DBHelper.GetString(.cmbAtsusa_kbn.SelectedValue)
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.field_yobi07 = DBHelper.GetString(.txtOrder_ymd.Text).Replace("/", "")  '発注日

        End With

        With m_form.Ucl420107H02P01V01_Value_08_011

            ' The box takes priority and gives "1". Otherwise an enabled time-zone combo gives
            ' "3"; YubinCheck enables it for mail types 7 and 8. Otherwise add-service "6", "7" or
            ' "8" is kept, and every other case gives "0".
            If .chkHaitatsushitei_sbt.Checked = True Then
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "1"
            ElseIf .cmbHaitatsushitei_zon_kbn.Enabled Then
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "3"
            Else
                If DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "6" Then
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "6"
                ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "7" Then
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "7"
                ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "8" Then
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "8"
                Else
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "0"
                End If
            End If
            '2011/6/9 データセット時に、htmlデコードしないように修正)
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)

            ''ソートキー
            If .chkShiteibasyo_Flg.Checked Then
                'コンビニチェック有（コンビニフラグがTRUE）ならコンビニを設定
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = DBHelper.GetString(.cmbShiteibasyo_kibou1.SelectedValue)
                T070DpcPlnTrxData.Head.cvs_cvs_cd = DBHelper.GetString(.cmbShiteibasyo_kibou2.SelectedValue)
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = DBHelper.GetString(.cmbShiteibasyo_chime.SelectedValue)
            ElseIf m_cvs_hanbetsu_cd <> String.Empty Then
                ' When the place box is not ticked, the remembered codes from the last load are
                ' written back. Because SetFormData resets the code to "0" with empty shop codes,
                ' a normal row ends the same as the final Else branch, which runs only when the
                ' code is empty.
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = m_cvs_hanbetsu_cd
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = m_cvs_gyosya_cd
                T070DpcPlnTrxData.Head.cvs_cvs_cd = m_cvs_cvs_cd
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = m_cvs_tenpo_cd
            Else
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = ""
                T070DpcPlnTrxData.Head.cvs_cvs_cd = ""
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = ""
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_09_011
        End With

        'データ連携：金額項目を連携
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
        ' Fare amounts come from compareRow, not from controls, so a saved record carries the last
        ' result stored by SetUnchinResult or SetUnchinResultNG. Both the baseline and the
        ' comparison read copy them from there, so a fare change alone never counts as an unsaved
        ' edit.
        T070DpcPlnTrxData.Head.kihonryokin_amn = compareRow.Head.kihonryokin_amn
        T070DpcPlnTrxData.Head.warimashi_amn = compareRow.Head.warimashi_amn
        T070DpcPlnTrxData.Head.sokutatsushitei_amn = compareRow.Head.sokutatsushitei_amn
        T070DpcPlnTrxData.Head.waribiki_amn = compareRow.Head.waribiki_amn
        T070DpcPlnTrxData.Head.yuubinsyokei_amn = compareRow.Head.yuubinsyokei_amn
        T070DpcPlnTrxData.Head.kakitome_amn = compareRow.Head.kakitome_amn
        T070DpcPlnTrxData.Head.daibiki_hikikae_amn = compareRow.Head.daibiki_hikikae_amn
        T070DpcPlnTrxData.Head.sonota_amn = compareRow.Head.sonota_amn
        T070DpcPlnTrxData.Head.ryosyu_amn = compareRow.Head.ryosyu_amn

        'データ連携：敷地受領(重量額)を追加
        T070DpcPlnTrxData.Head.shikii_jyuryo = compareRow.Head.shikii_jyuryo

        ' JIS codes set by the postal lookups are carried into the record the same way.
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = compareRow.Head.todoke_kokyaku_jis
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = compareRow.Head.goirai_kokyaku_jis

    End Sub

    ''' <summary>
    ''' テンプレート登録用データ取得処理
    ''' </summary>
    ''' <returns>エンティティデータ</returns>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' Fills the shared tempData in place and returns that same object, so callers and later
        ' saves share one record.
        GetData(tempData, 1)
        Return tempData

    End Function

    ''' <summary>
    ''' プリントNo判定用データ取得処理
    ''' </summary>
    ''' <returns>エンティティデータ</returns>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Builds a fresh, partial record for print-number and fare checks. The "0" mail type is
        ' always replaced below, and "1" is the fallback when no other type button is checked.
        Dim et As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        et.Head.yubin_sbt = "0"

        '入力区分
        et.Head.input_kbn = "2"

        'プロシジャパラメータ:IN
        '顧客ID
        et.Head.com_member_id = SystemContext.ComMemberID
        'コンピュータID
        et.Head.com_pc_id = SystemContext.ComPcID
        'ログインユーザID
        et.Head.login_user_id = SystemContext.LoginUserID

        With m_form.Ucl420107H02P01V01_Value_02_011

            If .rdoYubin_sbt2.Checked Then
                et.Head.yubin_sbt = "2"
            ElseIf .rdoYubin_sbt3.Checked Then
                et.Head.yubin_sbt = "3"
            ElseIf .rdoYubin_sbt5.Checked Then
                et.Head.yubin_sbt = "5"
            ElseIf .rdoYubin_sbt6.Checked Then
                et.Head.yubin_sbt = "6"
            ElseIf .rdoYubin_sbt7.Checked Then
                et.Head.yubin_sbt = "7"
            ElseIf .rdoYubin_sbt8.Checked Then
                et.Head.yubin_sbt = "8"
            ElseIf .rdoYubin_sbt9.Checked Then
                et.Head.yubin_sbt = "9"
            Else
                et.Head.yubin_sbt = "1"
            End If

            If .rdoDaibiki_sbt0.Checked Then
                et.Head.daibiki_sbt = "0"
            Else
                et.Head.daibiki_sbt = "1"
            End If

            ' If no security button is checked, kakitome_security_sbt stays Nothing in this new
            ' record.
            If .rdoKakitome_security_sbt0.Checked Then
                et.Head.kakitome_security_sbt = "0"
            End If
            If .rdoKakitome_security_sbt1.Checked Then
                et.Head.kakitome_security_sbt = "1"
            End If
            If .rdoKakitome_security_sbt2.Checked Then
                et.Head.kakitome_security_sbt = "2"
            End If
            If .rdoKakitome_security_sbt3.Checked Then
                et.Head.kakitome_security_sbt = "3"
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_08_011

            ' Only the additional-service combo decides this code here; the delivery-designation
            ' box and the time-zone combo are ignored, unlike in GetData.
            If DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "6" Then
                et.Head.haitatsushitei_sbt = "6"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "7" Then
                et.Head.haitatsushitei_sbt = "7"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim() = "8" Then
                et.Head.haitatsushitei_sbt = "8"
            Else
                et.Head.haitatsushitei_sbt = "0"
            End If

            ' The place code is "6" when the place box is ticked and "0" otherwise; shop codes are
            ' not included.
            If (.chkShiteibasyo_Flg.Checked = True) Then
                et.Head.cvs_hanbetsu_cd = "6"
            Else
                et.Head.cvs_hanbetsu_cd = "0"
            End If

        End With

        Return et

    End Function

    ''' <summary>
    ''' 本宛人チェックボックスの制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MotochakuCheck()
        ' Turns the COD inputs on or off to match the COD buttons. With COD on, security option 3
        ' is disabled and an existing choice of 3 moves to 0. With COD off, the amounts are
        ' zeroed, the control is cleared and option 3 is enabled again.
        With m_form.Ucl420107H02P01V01_Value_031
            '本宛人チェックボックスの活性／非活性設定
            If m_form.Ucl420107H02P01V01_Value_02_011.rdoDaibiki_sbt1.Checked Then

                .txtDaibiki_shinadai_kingaku.Enabled = True
                ' The tax input is enabled only when ChkTaxKbn returns "1"; otherwise it is
                ' disabled and set to "0".
                If .ChkTaxKbn() = "1" Then
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If
                .btnDaibiki.Enabled = True
                .lblDaibiki_shinadai_kingaku.Enabled = True
                .lblDaibiki_shinashohizei_kingaku.Enabled = True
                .lblDaibiki_shinainshizei_kingaku2.Enabled = True
                .lblDaibiki_shinainshizei_kingaku.Enabled = True
                .lblDaibiki_shinasokin_kingaku2.Enabled = True
                .lblDaibiki_shinasokin_kingaku.Enabled = True
                .lblDaibiki_shinasokin_amn2.Enabled = True
                .lblDaibiki_shinasokin_amn.Enabled = True

                ''データ連携：代引き時は書留/セキュリティは選択不可 2012/01/05
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Enabled = False

                If m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Checked Then
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Checked = True
                End If

            Else
                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
                .txtDaibiki_shinadai_kingaku.Text = "0"
                .txtDaibiki_shinashohizei_kingaku.Text = "0"
                .btnDaibiki.Enabled = False
                .lblDaibiki_shinadai_kingaku.Enabled = False
                .lblDaibiki_shinashohizei_kingaku.Enabled = False
                .lblDaibiki_shinainshizei_kingaku2.Enabled = False
                .lblDaibiki_shinainshizei_kingaku.Enabled = False
                .lblDaibiki_shinasokin_kingaku2.Enabled = False
                .lblDaibiki_shinasokin_kingaku.Enabled = False
                .lblDaibiki_shinasokin_amn2.Enabled = False
                .lblDaibiki_shinasokin_amn.Enabled = False
                ' ClearView on the COD control runs after the text boxes are set to "0", so
                ' whatever it resets follows those values.
                .ClearView()

                ''データ連携：代引き非選択時は書留/セキュリティが選択可能に  2012/01/05
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Enabled = True

            End If
        End With

    End Sub

    ''' <summary>
    ''' 郵便物区分選択時のチェック処理
    ''' </summary>
    ''' <remarks>2011/02/21 修正</remarks>
    Public Sub YubinCheck()
        ' Four branches keyed on mail type set security, COD, weight, delivery date and zone,
        ' thickness, additional-service and irregular-size controls: types 5 and 6, types 7 and 8,
        ' type 9, and everything else. Each branch sets both the enabled state and, where it
        ' disables a control, its value.
        With m_form.Ucl420107H02P01V01_Value_02_011
            '機能IDUC0107（郵便物選択/本宛人/他人宛/保険無 /取扱設定）
            If .rdoYubin_sbt5.Checked Or .rdoYubin_sbt6.Checked Then
                ' Types 5 and 6 force security 0 and no COD, untick and disable delivery
                ' designation, and disable the weight input.
                .rdoKakitome_security_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .rdoKakitome_security_sbt3.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Enabled = False
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False

                '商品重量（画面上：重量（kg)）制御
                m_form.Ucl420107H02P01V01_Value_07_011.lblShohin_jyuryo_amn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = False

                '重量設定
                If .rdoYubin_sbt5.Checked = True Then
                    ' Type 5 fixes the weight at "1000" and allows the fare button; type 6 blanks
                    ' the weight and disables the fare button.
                    m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text = "1000"
                    '料金計算ボタン
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True
                End If

                If .rdoYubin_sbt6.Checked = True Then
                    m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text = ""
                    '料金計算ボタン
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = False
                End If
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = False

                '厚さ区分
                m_form.Ucl420107H02P01V01_Value_07_011.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.Enabled = False
                'サービス付加選択
                m_form.Ucl420107H02P01V01_Value_08_011.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.Enabled = False
                'サービス付加選択活性／非活性制御
                m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = False
            ' Types 7 and 8 allow only security options 0 and 2 and force no COD. They enable the
            ' date and time-zone inputs, which makes GetData write haitatsushitei_sbt "3".
            ElseIf .rdoYubin_sbt7.Checked Or .rdoYubin_sbt8.Checked Then
                'データ連携:書留/セキュリティ非選択、 2012/05/21
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = True
                .rdoKakitome_security_sbt3.Enabled = False
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False

                '配達指定時間帯
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_zon_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_011.btnHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = True
                '重量設定

                If m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = False Then
                    ' The weight is cleared only when it was disabled, so a fixed "1000" left by
                    ' type 5 is removed, while a weight the user typed under an enabled type is
                    ' kept.
                    m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_011.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = True
                '料金計算ボタン
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                '厚さ区分
                m_form.Ucl420107H02P01V01_Value_07_011.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.Enabled = False
                'サービス付加選択
                m_form.Ucl420107H02P01V01_Value_08_011.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.Enabled = False
                'サービス付加選択活性／非活性制御
                If .rdoYubin_sbt8.Checked Then
                    ' Only type 8 allows the irregular-size flag; type 7 unticks and disables it.
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = False
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = False
                End If

            ' Type 9 forces security 0 and no COD, disables all their buttons, and enables the
            ' weight and thickness inputs.
            ElseIf .rdoYubin_sbt9.Checked Then
                'ゆうメールの場合
                .rdoKakitome_security_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .rdoKakitome_security_sbt3.Enabled = False

                '機能ID：UC0107（郵便物選択/保険代引き一括）
                .rdoDaibiki_sbt0.Checked = True   '代引きなし
                .rdoDaibiki_sbt0.Enabled = False
                '機能ID：UC0107（郵便物選択/保険有）
                .rdoDaibiki_sbt1.Enabled = False
                '重量設定

                If m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = False Then
                    m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text = ""
                End If
                '商品重量（画面上：重量（kg)）制御
                m_form.Ucl420107H02P01V01_Value_07_011.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = True
                '厚さ区分
                m_form.Ucl420107H02P01V01_Value_07_011.lblAtsusa_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.Enabled = True

                ' The additional-service combo is enabled only when CheckUnchinKahi accepts this
                ' record with haitatsushitei_sbt "6" and the stock row for codes "2" and "105" has
                ' a count above zero. A null count counts as 0 and keeps it disabled.
                Dim enable As Boolean = False
                Dim updData As T070DpcPlnTrxHer.T070DpcPlnTrxData = GetDataForPrintNo()
                updData.Head.haitatsushitei_sbt = "6"
                ' The check uses GetDataForPrintNo with the add-service code forced to "6", so it
                ' does not depend on the combo's current value.
                If CheckUnchinKahi(updData) Then
                    Dim tuisekiData As DataTable = T070MemberTuisekiNoWaku.SelectRecord("2", "105")
                    If Not tuisekiData Is Nothing AndAlso tuisekiData.Rows.Count > 0 Then
                        Dim kosu As Integer = Core.ReplaceNullValueAsInteger(DBHelper.GetInt(tuisekiData.Rows(0)("tsuiseki_no_kosu")), 0)
                        If kosu > 0 Then
                            enable = True
                        End If
                    End If
                End If


                If enable Then
                    m_form.Ucl420107H02P01V01_Value_08_011.lblAddService.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.Enabled = True
                Else
                    ' When disabled, the combo is set to "0" first, so the date check below sees a
                    ' value other than "6" and disables the date input.
                    m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue = "0"
                    m_form.Ucl420107H02P01V01_Value_08_011.lblAddService.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.Enabled = False
                End If

                '配達指定時間帯
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Enabled = False
                ' This reads the combo after the enable step above, so the delivery date is usable
                ' only when "6" is actually selected.
                If DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedValue).Trim = "6" Then
                    m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_08_011.btnHaitatsushitei_ymd.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Text = ""
                    m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_08_011.btnHaitatsushitei_ymd.Enabled = False
                End If

                '料金計算ボタン
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                'サービス付加選択活性／非活性制御
                m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = False
            Else
                'データ連携:書留/セキュリティ選択、 2012/05/23
                .rdoKakitome_security_sbt0.Enabled = True
                ' Types 1, 2 and 3 or no type: security options 0 to 2 are enabled, option 3
                ' follows the COD choice just below, and both COD buttons are enabled.
                .rdoKakitome_security_sbt1.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True

                '書留/セキュリティサービス 2013/01/24
                '代引きサービスの代引き選択時は書留/セキュリティサービス選択不可
                If .rdoDaibiki_sbt0.Checked Then
                    ' Security option 3 is offered only without COD, matching MotochakuCheck.
                    .rdoKakitome_security_sbt3.Enabled = True
                Else
                    .rdoKakitome_security_sbt3.Enabled = False
                End If

                m_form.Ucl420107H02P01V01_Value_08_011.chkHaitatsushitei_sbt.Enabled = True

                .rdoDaibiki_sbt0.Enabled = True
                .rdoDaibiki_sbt1.Enabled = True

                ' A disabled weight, for example one left at "1000" by type 5, is blanked before
                ' it is enabled again.
                If m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = False Then
                    m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Text = ""
                End If

                '商品重量（画面上：重量（kg)）制御
                m_form.Ucl420107H02P01V01_Value_07_011.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_011.txtShohin_jyuryo_amn.Enabled = True
                '料金計算ボタン
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_sbt.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_011.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.cmbHaitatsushitei_zon_kbn.Enabled = False

                '厚さ区分
                m_form.Ucl420107H02P01V01_Value_07_011.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.Enabled = False

                'サービス付加選択
                m_form.Ucl420107H02P01V01_Value_08_011.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_011.CmbAddService.Enabled = False

                'データ連携:定形外規格外 是非選択不可 2012/03/22 

                If .rdoYubin_sbt3.Checked Then
                    ' Only type 3 allows the irregular-size flag; the other types in this branch
                    ' untick and disable it.
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Checked = False
                    m_form.Ucl420107H02P01V01_Value_07_011.chkTeikeigaiKikakugai_Flg.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_011.lblTeikeigaiKikakugai_Flg.Enabled = False
                End If


            End If
        End With
    End Sub

    ''' <summary>
    ''' メールチェックボックス設定
    ''' </summary>
    Public Sub SetMailEnable()
        ' With no user master row nothing changes. A notice code of "0" disables the notice
        ' options and forces "no notice". Any other value enables them and keeps the current
        ' choice.
        Dim mstData As DataRow = T070UsrLinMst.FindByPrimaryKey()
        If Not mstData Is Nothing Then
            With m_form.Ucl420107H02P01V01_Value_05_011
                If DBHelper.GetString(mstData.Item("haitatsukanryo_mail_kbn")) = "0" Then
                    .lblGoirai_todokemail_kbn.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Enabled = False
                    .rdoGoirai_todokemail_kbn1.Enabled = False
                    .rdoGoirai_todokemail_kbn0.Checked = True
                Else
                    .lblGoirai_todokemail_kbn.Enabled = True
                    .rdoGoirai_todokemail_kbn0.Enabled = True
                    .rdoGoirai_todokemail_kbn1.Enabled = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' 商品検索の戻り値を初期値に設定する処理
    ''' </summary>
    ''' <param name="productRow">商品データ</param>
    Public Sub InitShohinNm(ByVal productRow As T070PdtMst.ProductRow)
        With Me.m_form.Ucl420107H02P01V01_Value_07_011
            '厚さ区分
            If .cmbAtsusa_kbn.Enabled Then
                ' The product's thickness is applied only when the combo is enabled, which
                ' YubinCheck does for type 9.
                .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(productRow.size_kbn)
            End If
        End With

        '書留/セキュリティサービス 
        With m_form.Ucl420107H02P01V01_Value_02_011

            ' The product's security code also sets COD: "0" gives no COD with security 0, while
            ' "1" or "2" select that security option with COD on. Any other code leaves both
            ' unchanged.
            If DBHelper.GetString(productRow.kakitome_security_sbt) = "0" Then
                .rdoDaibiki_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Checked = True
            End If
            If DBHelper.GetString(productRow.kakitome_security_sbt) = "1" Then
                .rdoKakitome_security_sbt1.Checked = True
                .rdoDaibiki_sbt1.Checked = True
            End If
            If DBHelper.GetString(productRow.kakitome_security_sbt) = "2" Then
                .rdoKakitome_security_sbt2.Checked = True
                .rdoDaibiki_sbt1.Checked = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' 登録処理
    ''' </summary>
    Public Overloads Function InsertData() As Boolean

        ' Reads the whole form into tempData with argFlg 1 and inserts it. ret stays False unless
        ' the insert reports success.
        Dim ret As Boolean = False

        GetData(tempData, 1)
        ret = MyBase.InsertData(tempData)
        ' With two or more pieces the forwarding work table is updated too, and its result
        ' is combined with the insert's result in ret.
        If DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            ret = UpdateT070WrkTblFwdDat() And ret
        End If
        ' The remembered count becomes the integer text of the saved count, so "03" becomes "3",
        ' and a count of 0 is stored as an empty string.
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If
        ' The baseline is refreshed after saving, so the next page move does not ask about what
        ' was just saved.
        GetData(compareRow, 2)

        Return ret

    End Function

    ''' <summary>
    ''' 更新処理
    ''' </summary>
    Public Overloads Function UpdateData() As Boolean

        Dim ret As Boolean = False

        GetData(tempData, 1)
        ' The form's count text is compared with the remembered count as strings; for example, "2"
        ' against "3" asks the user. Cancel returns False without saving and leaves the count and
        ' the baseline unchanged.
        If tempData.Head.yuso_kosu <> yuso_kosu Then
            '郵送個数値とテキストボックスの値が違う場合更新確認ダイアログ表示
            If MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                ret = UpdateData(tempData)
                ' The merge result is combined with the result of the update just above, so
                ' either one failing gives False.
                ret = UpdateT070WrkTblFwdDatForMerge(tempData) And ret
            Else
                Return False
            End If
        Else
            ' An unchanged count updates the row identified by the keys that SetFormData stored in
            ' stKeys.
            ret = MyBase.UpdateData(stKeys.kanri_no, stKeys.meisai_no, stKeys.meisai_eda_no, tempData)
        End If

        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If
        ' As in InsertData, the count and the baseline are refreshed after each save path that
        ' ran.
        GetData(compareRow, 2)

        Return ret

    End Function

    Public Overrides Sub setTodokeJisCd(ByVal jiscd As String)

        ' The JIS code is stored on compareRow so that GetData copies it into every record it
        ' builds.
        compareRow.Head.todoke_kokyaku_jis = jiscd

    End Sub

    Public Overrides Sub setGoiraiJisCd(ByVal jiscd As String)

        compareRow.Head.goirai_kokyaku_jis = jiscd

    End Sub

    Public Function getTodokeJisCd() As String

        ' A Nothing or empty code is returned as an empty string, so callers never receive
        ' Nothing.
        If String.IsNullOrEmpty(compareRow.Head.todoke_kokyaku_jis) Then
            Return String.Empty
        Else
            Return compareRow.Head.todoke_kokyaku_jis
        End If

    End Function

    Public Function getGoiraiJisCd() As String

        If String.IsNullOrEmpty(compareRow.Head.goirai_kokyaku_jis) Then
            Return String.Empty
        Else
            Return compareRow.Head.goirai_kokyaku_jis
        End If

    End Function

    ''' <summary>
    ''' Fare results are stored as strings on compareRow. GetData copies these fields into each
    ''' record, so they reach the next insert or update.
    ''' </summary>
    Friend Sub SetUnchinResult(ByVal result As YubinUnchinResult)
        'データ連携：金額項目を追加
        compareRow.Head.unchin_amn = result.unchin_amn.ToString()
        compareRow.Head.kihonryokin_amn = result.kihonryokin_amn.ToString()
        compareRow.Head.warimashi_amn = result.warimashi_amn.ToString()
        compareRow.Head.sokutatsushitei_amn = result.sokutatsushitei_amn.ToString()
        compareRow.Head.waribiki_amn = result.waribiki_amn.ToString()
        compareRow.Head.yuubinsyokei_amn = result.yuubinsyokei_amn.ToString()
        compareRow.Head.kakitome_amn = result.kakitome_amn.ToString()
        compareRow.Head.daibiki_hikikae_amn = result.daibiki_hikikae_amn.ToString()
        compareRow.Head.sonota_amn = result.sonota_amn.ToString()
        compareRow.Head.ryosyu_amn = result.ryosyu_amn.ToString()

        'データ連携：敷地受領(重量額)を追加
        compareRow.Head.shikii_jyuryo = result.sikichi_jyuryo_amn.ToString()


    End Sub

    ''' <summary>
    ''' Zeroes the amounts, sokutatsushitei_amn and kakitome_amn included.
    ''' </summary>
    Friend Sub SetUnchinResultNG()
        'データ連携：金額項目を追加
        compareRow.Head.unchin_amn = "0"
        ' Besides the fields SetUnchinResult writes, this also zeroes fukurounchin_amn, horei_amn,
        ' chosei_amn and unchinshohizei_amn, which GetData does not copy.
        compareRow.Head.fukurounchin_amn = "0"
        compareRow.Head.kihonryokin_amn = "0"
        compareRow.Head.warimashi_amn = "0"
        compareRow.Head.sokutatsushitei_amn = "0"
        compareRow.Head.horei_amn = "0"
        compareRow.Head.waribiki_amn = "0"
        compareRow.Head.yuubinsyokei_amn = "0"
        compareRow.Head.kakitome_amn = "0"
        compareRow.Head.daibiki_hikikae_amn = "0"
        compareRow.Head.chosei_amn = "0"
        compareRow.Head.sonota_amn = "0"
        compareRow.Head.unchinshohizei_amn = "0"
        compareRow.Head.ryosyu_amn = "0"

        'データ連携：敷地受領(重量額)を追加
        compareRow.Head.shikii_jyuryo = "0"

    End Sub

    ''' <summary>
    ''' プリントNoの活性・非活性のチェック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetPrintNoCheck()
        ' tmpFlag True leaves the notice options to SetMailEnable; False disables them and forces
        ' "no notice". It is False when the print label's yobi5 value is "2", or when there is no
        ' COD and security 0 is selected and the mail type rules below say so.
        Dim tmpFlag As Boolean = True
        '印刷区分テンプレート区分
        Dim template_kbn As String
        With m_form.Ucl420107H02P01V01_Value_02_011
            ' In Visual Basic a String compared with Nothing by <> is compared with the empty
            ' string, so this is a non-empty test on the trimmed print number.
            If DBHelper.GetString(.cmbPrint_no.SelectedValue).Trim() <> Nothing Then
                template_kbn = T070PrtLblCnfMst.GetYobi5Kbn(DBHelper.GetString(.cmbPrint_no.SelectedValue).Trim()).Trim()
                If template_kbn = "2" Then
                    tmpFlag = False
                Else
                    If .rdoDaibiki_sbt0.Checked = True Then
                        If .rdoKakitome_security_sbt0.Checked = True Then
                            ' Types 2, 3 and 6 always turn notice off; types 1, 5, 7 and 8 turn it
                            ' off only when their stock check fails, and type 9 keeps it
                            ' available.
                            If .rdoYubin_sbt2.Checked = True Or .rdoYubin_sbt3.Checked = True Or .rdoYubin_sbt6.Checked = True Then
                                tmpFlag = False
                            ElseIf .rdoYubin_sbt1.Checked = True Then
                                ' Each type checks its own stock code: type 1 uses "207", type 5
                                ' "206", and types 7 and 8 "208", all with identifier "2".
                                If Not NoWakuFlg("2", "207") Then
                                    tmpFlag = False
                                End If
                            ElseIf .rdoYubin_sbt5.Checked = True Then
                                If Not NoWakuFlg("2", "206") Then
                                    tmpFlag = False
                                End If
                            ElseIf .rdoYubin_sbt7.Checked = True Or .rdoYubin_sbt8.Checked = True Then
                                If Not NoWakuFlg("2", "208") Then
                                    tmpFlag = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End With
        With m_form.Ucl420107H02P01V01_Value_05_011
            ' When notice stays available, SetMailEnable applies the user master setting again.
            If True = tmpFlag Then
                SetMailEnable()
            Else
                .lblGoirai_todokemail_kbn.Enabled = False
                .rdoGoirai_todokemail_kbn0.Enabled = False
                .rdoGoirai_todokemail_kbn1.Enabled = False
                'メールチェックボックスオフ
                If tmpFlag = False Then
                    .rdoGoirai_todokemail_kbn0.Checked = True
                    .rdoGoirai_todokemail_kbn1.Checked = False
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' データ連携：枠無し制御追加 
    ''' </summary>
    ''' <param name="ShikibetsuCD">登録モード</param>
    ''' <param name="ShohinCD">枠数カウント</param>
    ''' <returns></returns>
    ''' <remarks>2013/01/08</remarks>
    Private Function NoWakuFlg(ByVal ShikibetsuCD As String, ByVal ShohinCD As String) As Boolean
        ' True only when a stock row exists and its count is above zero. A count of 5 gives True,
        ' and 0 or a null count gives False.
        Dim bRet As Boolean = False
        Dim dt As DataTable = T070MemberTuisekiNoWaku.SelectRecord(ShikibetsuCD, ShohinCD)
        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

            ' A null count is replaced by 0 before the comparison.
            Dim kosu As Integer = Core.ReplaceNullValueAsInteger(DBHelper.GetInt(dt.Rows(0)("tsuiseki_no_kosu")), 0)
            If kosu > 0 Then
                bRet = True
            End If
        End If
        Return bRet
    End Function

    ''' <summary>
    ''' 指定場所選択時のチェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShiteibasyoCheck()
        ' Runs in two passes. The first sets the place controls by mail type 9; the second by
        ' whether the place box is ticked. For any type other than 9, the first pass unticks the
        ' box, so the second pass re-enables in-office pickup.
        With m_form.Ucl420107H02P01V01_Value_08_011
            If m_form.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked Then
                '指定場所
                .lblShiteibasyo_Flg.Enabled = True
                .chkShiteibasyo_Flg.Enabled = True
                ''書留/セキュリティサービス 
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Checked = True
                m_form.Ucl420107H02P01V01_Value_02_011.lblKakitome_security_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Enabled = False

                ' With type 9 and the box ticked, all three place combos are enabled; otherwise
                ' they are disabled and cleared.
                If .chkShiteibasyo_Flg.Checked = True Then
                    .cmbShiteibasyo_kibou1.Enabled = True
                    .lblShiteibasyo_kibou1.Enabled = True
                    .cmbShiteibasyo_kibou2.Enabled = True
                    .lblShiteibasyo_kibou2.Enabled = True
                    .cmbShiteibasyo_chime.Enabled = True
                    .lblShiteibasyo_chime.Enabled = True
                    ' An unselected shop combo defaults to index 0, so a ticked place box always
                    ' has a shop chosen.
                    If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                        .cmbShiteibasyo_chime.SelectedIndex = 0
                    End If
                Else
                    .lblShiteibasyo_kibou1.Enabled = False
                    .cmbShiteibasyo_kibou1.SelectedIndex = -1
                    .cmbShiteibasyo_kibou1.Enabled = False
                    .lblShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_kibou2.Enabled = False
                    .cmbShiteibasyo_kibou2.SelectedIndex = -1
                    .lblShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.Enabled = False
                    .cmbShiteibasyo_chime.SelectedIndex = -1
                End If
            Else
                '指定場所
                .lblShiteibasyo_Flg.Enabled = False
                .chkShiteibasyo_Flg.Checked = False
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

            If .chkShiteibasyo_Flg.Checked = True Then
                'データ連携：コンビニの場合書留/セキュリティは選択不可
                '機能ID：UC0107（郵便物選択/指定場所選択）
                If m_form.Ucl420107H02P01V01_Value_02_011.rdoYubin_sbt9.Checked Then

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

                    ''書留/セキュリティサービス 
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Checked = True
                    m_form.Ucl420107H02P01V01_Value_02_011.lblKakitome_security_sbt.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Enabled = False
                    'コンビニの場合本人限定受取も非選択、非活性
                    m_form.Ucl420107H02P01V01_Value_04_011.chkTodoke_kyokudome_kbn.Checked = False
                    m_form.Ucl420107H02P01V01_Value_04_011.lblTodoke_kyokudome_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_04_011.chkTodoke_kyokudome_kbn.Enabled = False
                    ' AtsusaCheck runs last so it can override the first place combo's enabled
                    ' state set just above.
                    AtsusaCheck()
                Else
                    .lblShiteibasyo_Flg.Enabled = False
                    .chkShiteibasyo_Flg.Checked = False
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
                    ''書留/セキュリティサービス 
                    m_form.Ucl420107H02P01V01_Value_02_011.lblKakitome_security_sbt.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt2.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_011.rdoKakitome_security_sbt3.Enabled = True
                End If
            Else
                ' With the box unticked, the place combos are disabled and in-office pickup
                ' becomes selectable again.
                .chkShiteibasyo_Flg.Checked = False
                .lblShiteibasyo_kibou1.Enabled = False
                .cmbShiteibasyo_kibou1.Enabled = False
                .lblShiteibasyo_kibou2.Enabled = False
                .cmbShiteibasyo_kibou2.Enabled = False
                .lblShiteibasyo_chime.Enabled = False
                .cmbShiteibasyo_chime.Enabled = False
                .cmbShiteibasyo_chime.SelectedIndex = -1

                ' Re-enables pickup that a ticked place box had disabled in an earlier call.
                m_form.Ucl420107H02P01V01_Value_04_011.lblTodoke_kyokudome_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_04_011.chkTodoke_kyokudome_kbn.Enabled = True

            End If
        End With
    End Sub

    ''' <summary>
    ''' 厚さ会合期のチェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AtsusaCheck()
        'データ連携：郵便物選択：定形外規格外の時に厚さ区分が「規格外」のときは、指定場所は「規格外」を選択
        '機能ID：UC0107（郵便物選択/指定場所選択）
        Dim tempCombo As Object
        ' A thickness combo with no selection counts as an empty value, which takes the forcing
        ' branch below.
        Dim atusa As String = ""

        tempCombo = m_form.Ucl420107H02P01V01_Value_07_011.cmbAtsusa_kbn.SelectedValue
        If tempCombo Is Nothing Then
            atusa = ""
        Else
            atusa = tempCombo.ToString().Trim()
        End If
        If m_form.Ucl420107H02P01V01_Value_08_011.chkShiteibasyo_Flg.Checked = True Then   '指定場所
            ' Only thickness "99" lets the user choose the first place option; any other value,
            ' empty included, forces YUBIAN_SYOSEI and disables the combo. Nothing changes while
            ' the place box is unticked.
            If atusa = "99" Then
                m_form.Ucl420107H02P01V01_Value_08_011.cmbShiteibasyo_kibou1.Enabled = True
            Else
                m_form.Ucl420107H02P01V01_Value_08_011.cmbShiteibasyo_kibou1.SelectedValue = YUBIAN_SYOSEI
                m_form.Ucl420107H02P01V01_Value_08_011.cmbShiteibasyo_kibou1.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' 主キー
    ''' </summary>
    Protected Structure stKey
        ''' <summary>
        ''' Holds the keys of the loaded history row; the fields are Nothing until SetFormData fills
        ''' them in mode "2".
        ''' </summary>
        Public kanri_no As String
        Public meisai_no As String
        Public meisai_eda_no As String
    End Structure

End Class
