' Moves one label-print request between its stored rows and the entry form, in both directions,
' and sets which controls the user may change. SetPageData loads a page of requests for this
' machine: SetFormData writes the head row and detail table onto the form's user controls, and a
' series of check methods then enables or disables controls from the loaded values. GetData reads
' the controls back into a T070DpcPlnTrxData record, which InsertData, UpdateData and the
' unsaved-changes check all use. After each load or save, compareRow is refreshed as the reference
' snapshot. compareRow also holds the fare amounts and JIS codes that GetData copies into every
' record. The link category read in the constructor is checked against "2" throughout and then
' forces or locks several option buttons.
Imports Byd
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports C1.Win.C1FlexGrid

''' <summary>
''' 差出人サービスクラス
''' </summary>
''' <remarks></remarks>
Public Class Svc420107H02P01V01_7
    Inherits ServiceBase

    ''' <summary>
    ''' 差出人form
    ''' </summary>
    ''' <remarks></remarks>
    Private m_form As Frm420107H02P01V01_7

    ''' <summary>
    ''' 印刷要求ヘッダ印刷要求明細クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private T070DpcPlnTrxHerEntity As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

    ''' <summary>
    ''' 振替使用時連携DataRow
    ''' </summary>
    ''' <remarks></remarks>
    Private m_RpsSitenrenkei As DataRow = Nothing

    ''' <summary>
    ''' 振替使用時連携区分
    ''' </summary>
    ''' <remarks></remarks>
    Private m_RpsSitenrenkei_kbn As String = String.Empty

    ''' <summary>
    ''' キー項目
    ''' </summary>
    ''' <remarks></remarks>
    Protected Structure stKey
        ''' <summary>
        ''' Keys of the loaded request row. SetFormData sets them only in mode "2", and UpdateData
        ''' uses them when the piece count is unchanged.
        ''' </summary>
        Dim kanri_no As String
        Dim meisai_no As String
        Dim meisai_eda_no As String
    End Structure
    ''' <summary>
    ''' Template loads (mode "1") leave these keys as they were, so they always refer to the last
    ''' request page displayed.
    ''' </summary>
    Protected stKeys As stKey

    '比較
    Dim compareRow As T070DpcPlnTrxHer.T070DpcPlnTrxData

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argForm"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_7)
        ' Keeps the form and creates the entity whose CompareRow method SetPageData uses to
        ' compare two snapshots. It then reads the link setting for the current member, PC and
        ' login user.
        m_form = argForm
        '印刷要求ヘッダ印刷要求明細クラス
        Me.T070DpcPlnTrxHerEntity = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

        ' The field starts as Nothing in every new instance, so the member link lookup runs on
        ' each construction.
        If m_RpsSitenrenkei Is Nothing Then
            m_RpsSitenrenkei = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID,
                                                                                                           SystemContext.ComPcID,
                                                                                                           SystemContext.LoginUserID)
            ' Kept as a string. Every later branch compares it with the literal "2", and those
            ' branches are the ones marked BtoB in the existing comments.
            m_RpsSitenrenkei_kbn = m_RpsSitenrenkei("siten_ren_kahi_kbn").ToString
        End If

    End Sub

    ''' <summary>
    ''' ヘッダー処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeadData()
        ' Writes only the login user id and the fixed form name. A separate SetHeadData overload
        ' taking a count and a page is used by SetPageData.
        With m_form

            '職員ID
            .lblLogin_user_id.Text = Heads.login_user_id

            '処理名
            .lblProNm.Text = Frm420107H02P01V01_7.FORM_NM
        End With
    End Sub

    ''' <summary>
    ''' 当日シート編集時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_7, ByVal argProcessMode As Integer)
        ' Head and detail are both looked up by the template chosen in the combo. ToString on
        ' SelectedValue needs a selection to exist.
        Dim template_HeadData As DataTable = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString)

        Dim template_DetailData As DataTable = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString)

        ' When the template has no head row, the form keeps its current values, but the template
        ' settings, the paid button and today's reception date are still applied. Mode "1" leaves
        ' stKeys untouched.
        If template_HeadData.Rows.Count > 0 Then
            'ヘッダー,明細編集
            SetFormData(template_HeadData, template_DetailData, "1")
        End If

        'テンプレート設定
        SetTemplateSetting(Byd.Connection.DBHelper.GetString(m_form.cmbTemplate.SelectedValue))

        ' Mode 1 clears the head area after the template values are applied, so the template's
        ' head fields do not remain on screen.
        If argProcessMode = 1 Then
            'クリアのみ
            ClearHeadData(m_form)
        End If

        '有償ボタン処理
        fnc.SetLoginButton(Connection.DBHelper.GetInt(tempData.Head.yuso_kosu), Connection.DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        '受付日付を常に設定
        m_form.Ucl420107H02P01V01_Value_01_011.txtUketsuke_ymd.Text = System.DateTime.Now.ToString("yyyy/MM/dd")

    End Sub

    ''' <summary>
    ''' ページ表示処理
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="NowPage">ページ</param>
    ''' <param name="type">引継ぎ制御</param>
    ''' <returns>falseの場合、ページの更新はない</returns>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_7, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' Convenience overload. The literal False passed to the ByRef changeFormFlag is discarded,
        ' and LoginAndNextFlg False means a type "2" call always runs the unsaved-changes check.
        Return Me.SetPageData(fnc, NowPage, type, False, False)
    End Function

    ''' <summary>
    ''' ページ表示処理
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="NowPage">ページ</param>
    ''' <param name="type">引継ぎ制御</param>
    ''' <param name="changeFormFlag">画面を作り直した場合にTrueを設定</param>
    ''' <returns>false:ページの更新はない</returns>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_7, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean
        '欄外チェックの為クラスが異なるので毎回Getする
        Dim nowCompareRow As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The current screen is captured with argFlg 2, the same flag used when compareRow is
        ' refreshed. Both snapshots therefore follow the same template-null and destination-null
        ' rules, and only real edits count as differences.
        GetData(nowCompareRow, 2)
        Dim dr As DialogResult

        ' The confirmation runs only for type "2" navigation that is not part of login-and-next.
        If type = "2" And LoginAndNextFlg = False Then
            ' CompareRow returning False means the screen differs from the last loaded or saved
            ' state. OK continues and drops the edits. Cancel, the default button, returns False
            ' and leaves the current page on screen.
            If Not Me.T070DpcPlnTrxHerEntity.CompareRow(Me.compareRow, nowCompareRow) Then
                dr = MessageBox.Show(MessageManger.GetMessage("I0742010007"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dr = System.Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End If
        End If
        ' Selects page NowPage of this machine's requests. An empty result returns False before
        ' any control is changed.
        Dim template_HeadData As DataTable = EntTemplate.SelectHeadData(SystemContext.MachineId, NowPage)

        Dim template_DetailData As DataTable

        '印刷要求データ取得
        If template_HeadData.Rows.Count <= 0 Then
            Return False
        End If
        ' Only the first head row is used. Its kanri_no selects the detail rows and its
        ' template_no drives the template combo.
        Dim template_drHead As DataRow = template_HeadData.Rows(0)
        template_DetailData = EntTemplate.SelectDetailData(Connection.DBHelper.GetString(template_drHead("kanri_no")))

        Dim template_no As String = DBHelper.GetString(template_drHead("template_no"))

        '前回確認と異なる連携が設定されていた場合画面表示を作り直す
        If type = "2" And ChangeForm(YUPACK_SHITEN_SYOSEI, _
                                     Connection.DBHelper.GetString(template_drHead("input_kbn")), _
                                     m_form, NowPage) Then
            'マスタのレイアウト更新
            changeFormFlag = True
            ' The form must be rebuilt for a different link. The method returns True with
            ' changeFormFlag set, and nothing below runs; compareRow is not refreshed either.
            ' Because VB's And does not short-circuit, ChangeForm is evaluated for every type, but
            ' only type "2" reaches this return.
            Return True
        End If
        ' The sender control prepares its own layout before the stored values are written into it.
        m_form.Ucl420107H02P01V01_Value_121.SetView()

        'コントロールリセット
        '一時保存データの項目を初期値に設定後、表示を切り替える
        'ヘッダー,明細編集
        InitLeisure(m_form.Ucl420107H02P01V01_Value_041, m_form.Ucl420107H02P01V01_Value_131)
        ' Leisure controls are reset first so values from the previous page cannot survive. Mode
        ' "2" also stores the row keys in stKeys.
        SetFormData(template_HeadData, template_DetailData, "2")

        Dim templateData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetTemplateData refills tempData from the controls just populated. The later steps that
        ' read tempData.Head therefore see this page, except for fields GetData does not write,
        ' such as yuso_kosu_eda_no, cvs_hanbetsu_cd and the member, PC and user ids, which keep
        ' whatever tempData already held.
        templateData = Me.GetTemplateData()
        ' The COD control and the cargo control build their views from the same record taken from
        ' the screen.
        m_form.Ucl420107H02P01V01_Value_031.SetView(templateData)

        m_form.Ucl420107H02P01V01_Value_07_021.SetView(templateData)

        'テンプレートコンボボックス設定
        If template_no <> "" Then
            ' Selecting the stored template number in the combo keeps GetData's template_no
            ' consistent with the loaded row.
            m_form.cmbTemplate.SelectedValue = template_no
        Else
            ' A request with no template number falls back to the first combo entry.
            Me.m_form.cmbTemplate.SelectedIndex = 0
        End If

        'テンプレート設定
        SetTemplateSetting(template_no)


        ' Runs after SetTemplateSetting so that the sender control has the last say over its own
        ' enabled state.
        m_form.Ucl420107H02P01V01_Value_121.SetControlEnabled()

        '届け先グループコード
        With m_form.Ucl420107H02P01V01_Value_141
            ' The delivery group controls are always locked on a displayed page.
            ' ClearContinuousView is the method that unlocks them again.
            .lblTodoke_group_cd.Enabled = False
            .lblTodoke_group_nm.Enabled = False
            .txtTodoke_group_cd.Enabled = False
            .btnTodoke_group_cd.Enabled = False
        End With

        'Label用コントロール使用不可処理
        SetLabelEnabled(m_form.Ucl420107H02P01V01_Value_131.Controls)


        'コントロール値設定
        SetTempData(template_HeadData, template_DetailData)


        '印刷要求データ件数取得
        Dim Cnt As Integer = EntTemplate.SelectDataCnt(SystemContext.MachineId)

        'ボタン制御
        fnc.SetNavigationStatus(Cnt, NowPage)

        '情報ヘッダー
        SetHeadData(m_form, Cnt, NowPage)

        '基本料金設定
        Call Me.MotochakuCheck()

        'セキュリティーチェック
        Call Me.SecurityCheck()

        '事後よぼう署名欄金額欄チェック
        Call Me.SetPrintNoCheck()

        ' Runs after SetFormData, so a mail option the user master turns off overrides the loaded
        ' choice and is forced back to option 0.
        Call Me.SetMailEnable()

        '表示しない商品マスタの品名は商品に含めない
        SetSetShohin()

        '有償ボタン処理
        fnc.SetLoginButton(Connection.DBHelper.GetInt(tempData.Head.yuso_kosu.Trim), Connection.DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        ' With link "2", the charge and security radios were already fixed by SetFormData, and
        ' SetSbtEnable would re-enable them.
        If m_RpsSitenrenkei_kbn <> "2" Then
            'BtoBの場合はsbt項目制御しない
            Me.SetSbtEnable(Connection.DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))
        End If

        ' The piece-count box is editable only for branch numbers 0 and 1. For example, branch 2
        ' locks it, so only the first slip of a set sets the count.
        If Connection.DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1 Then
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = True
        Else
            m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.Enabled = False
        End If

        '送り個数判定のため発行枚数を格納
        yuso_kosu = tempData.Head.yuso_kosu.Trim

        ' Enables the destination controls after loading. CheckKyokudome then adjusts them for a
        ' post-office hold.
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)
        '欄外チェック解除
        CType(m_form.Ucl420107H02P01V01_Value_07_021.txtYuso_kosu, Controls.EditBase).CanCustomilze = False
        '局留チェック
        m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()

        '履歴とSSの連携が異なる場合レイアウト再表示
        fnc.SetShitenRennkeiDisp()

        'テンプレート作成の存在チェック
        Dim template_Data As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id,
                                                                                     tempData.Head.com_pc_id,
                                                                                     tempData.Head.login_user_id, _
                                                                                     YUPACK_KANYI)
        ' Exactly one of the two template buttons ends up enabled. Set is enabled when no template
        ' config exists for this member, PC, user and YUPACK_KANYI key; Clear is enabled when one
        ' does.
        If template_Data.Rows.Count > 0 Then
            'すでに存在する場合テンプレート設定ボタンを使用不可
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            'すでに存在しない場合テンプレート削除ボタンを使用不可
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If

        '比較用データ更新
        GetData(compareRow, 2)

        '指定場所
        Call Me.ShiteibasyoCheck()

        ' compareRow was refreshed just before this, so the next navigation compares against the
        ' page exactly as it was loaded. ShiteibasyoCheck then hides the place-designation
        ' controls.
        Return True
    End Function

    ''' <summary>
    ''' ディスプレイのデータを画面にセットする
    ''' </summary>
    ''' <param name="dtHead"></param>
    ''' <param name="dtDetail"></param>
    ''' <param name="ProcessMode"></param>
    ''' <remarks></remarks>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)
        ' Writes one head row and its detail rows onto every section of the form. Mode "1" is a
        ' template load and mode "2" is a stored request. The modes differ in how key saving,
        ' blank honorifics, piece count and print number are handled.
        Dim dr As DataRow

        '最新データ分取得
        dr = dtHead.Rows(0)

        'キー項目退避
        '最新データ格納
        If ProcessMode = "2" Then
            ' Saved only for a stored request, because a template row does not identify a request
            ' to update.
            stKeys.kanri_no = Connection.DBHelper.GetString(dr("kanri_no"))
            stKeys.meisai_no = Connection.DBHelper.GetString(dr("meisai_no"))
            stKeys.meisai_eda_no = Connection.DBHelper.GetString(dr("meisai_eda_no"))
        End If

        '差出人
        With m_form.Ucl420107H02P01V01_Value_121
            Dim drv As DataRowView
            ' The store code property is filled from the syuka_iraisaki_tensho_cd column, and
            ' GetData writes it back under that same column name.
            .lin_shop_cop_cd = DBHelper.GetString(dr("lin_shop_cop_cd"))
            .lin_shop_cd = DBHelper.GetString(dr("syuka_iraisaki_tensho_cd"))

            '店舗名をコンボのtext値に変換
            For Each drv In .cmbLin_shop_cop_cd.Items
                ' The store combo is matched by display name, and the first item whose name equals
                ' the stored name is selected.
                If DBHelper.GetString(drv("lin_shop_nm")).Equals(DBHelper.GetString(dr("lin_shop_nm"))) Then
                    .cmbLin_shop_cop_cd.SelectedItem = drv
                    Exit For
                End If
            Next
            ' When no item name matched, the stored store code is tried as the combo value
            ' instead.
            If .cmbLin_shop_cop_cd.SelectedValue = String.Empty Then
                .cmbLin_shop_cop_cd.SelectedValue = DBHelper.GetString(dr("syuka_iraisaki_tensho_cd"))
            End If
            .txtSyuka_kokyaku_zip.Text = DBHelper.GetString(dr("syuka_kokyaku_zip"))
            .txtSyuka_ymd.Text = DBHelper.GetString(dr("syuka_ymd"))
            .cmbSyuka_zon_kbn.SelectedValue = DBHelper.GetString(dr("syuka_zon_kbn"))
            .txtSyuka_kokyaku_adr1.Text = DBHelper.GetString(dr("syuka_kokyaku_adr1"))
            .txtSyuka_kokyaku_adr2.Text = DBHelper.GetString(dr("syuka_kokyaku_adr2"))
            .txtSyuka_kokyaku_adr3.Text = DBHelper.GetString(dr("syuka_kokyaku_adr3"))
            .txtSyuka_kokyaku1_nm.Text = DBHelper.GetString(dr("syuka_kokyaku1_nm"))
            .txtSyuka_kokyaku2_nm.Text = DBHelper.GetString(dr("syuka_kokyaku2_nm"))
            .cmbSyuka_keisho_kbn.SelectedValue = DBHelper.GetString(dr("syuka_keisho_kbn"))
            .txtSyuka_kokyaku_key_cd.Text = DBHelper.GetString(dr("syuka_kokyaku_key_cd"))
            .txtSyuka_kokyaku_tel.Text = DBHelper.GetString(dr("syuka_kokyaku_tel"))
        End With

        '発着/代引/請求
        With m_form.Ucl420107H02P01V01_Value_01_011
            ' The date is read as an integer and formatted with a mask, so 12345678 is shown as
            ' "1234/56/78". SetTemplatePageData overwrites this with today's date afterwards.
            .txtUketsuke_ymd.Text = Connection.DBHelper.GetInt(dr("uketsuke_ymd")).ToString("####/##/##")
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(dr("haisoyoteidd_ymd"))
            ' Only the YUPACK_KANYI value selects option 1; anything else selects option 2.
            ' GetData writes option 2 back as YUBIAN_KANYI, so an unrecognised stored value is
            ' saved as YUBIAN_KANYI.
            If DBHelper.GetString(dr("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
            .txtSyukka_kigen_ymd.Text = DBHelper.GetString(dr("syukka_kigen_ymd"))
            .txtTochaku_kigen_ymd.Text = DBHelper.GetString(dr("tochaku_kigen_ymd"))
            ' Of the reference numbers, only this one is trimmed when shown.
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(dr("okyakusama_kanri_no")).Trim()
            .txtJyuchu_no.Text = DBHelper.GetString(dr("jyuchu_no"))
            .txtTsuiseki_no.Text = DBHelper.GetString(dr("tsuiseki_no"))
            .txtDaihyo_tsuiseki_no.Text = DBHelper.GetString(dr("daihyo_tsuiseki_no"))
        End With

        '基本
        With m_form.Ucl420107H02P01V01_Value_02_021
            '基本料金
            If "0".Equals(DBHelper.GetString(dr("motochaku_sbt"))) _
               And "0".Equals(DBHelper.GetString(dr("daibiki_sbt"))) Then

                ' Both flags "0" normally mean the first charge option. Under link "2" the second
                ' option is forced instead, and all three radios and their label are locked.
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoChaku_sbt.Checked = True
                    .rdoMoto_sbt.Enabled = False

                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .lblMotochaku_sbt.Enabled = False
                Else
                    .rdoMoto_sbt.Checked = True
                End If
            End If
            ' Motochaku "1" with daibiki "0" selects the second charge option.
            If "1".Equals(DBHelper.GetString(dr("motochaku_sbt"))) _
               And "0".Equals(DBHelper.GetString(dr("daibiki_sbt"))) Then
                .rdoChaku_sbt.Checked = True
            End If
            ' A COD row is shown as the second option under link "2". Flag pairs not listed here,
            ' such as "1" and "1", leave the radios as they were.
            If "0".Equals(DBHelper.GetString(dr("motochaku_sbt"))) _
               And "1".Equals(DBHelper.GetString(dr("daibiki_sbt"))) Then
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoChaku_sbt.Checked = True
                Else
                    .rdoDaibiki_sbt.Checked = True
                End If
            End If

            '確認セキュリティー料金
            If "0".Equals(DBHelper.GetString(dr("kakitome_security_sbt"))) Then
                ' Security "0" selects option 0. Under link "2" both options and their label are
                ' locked as well.
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoKakitome_security_sbt0.Checked = True
                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                    .lblKakitome_security_sbt.Enabled = False
                Else
                    .rdoKakitome_security_sbt0.Checked = True
                End If


            Else
                ' Any non-zero value selects option 2 unless link "2" forces option 0. GetData
                ' maps option 2 back to "2", so a stored "1" would be saved as "2".
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoKakitome_security_sbt0.Checked = True
                Else
                    .rdoKakitome_security_sbt2.Checked = True
                End If
            End If

            '送交依頼書枚数
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(dr("songaiyosyo_amn")) '送交依頼書枚数
        End With

        '代引
        '金額は下段に置く
        With m_form.Ucl420107H02P01V01_Value_031

            ' The text boxes show the raw column strings. The decimal properties below carry the
            ' numbers that GetData writes back.
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(dr("daibiki_shinadai_kingaku"))  '代引品代金額
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(dr("daibiki_shinashohizei_kingaku"))  '代引品消費税金額
            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(dr("daibiki_shinadai_kingaku"))
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(dr("daibiki_shinakazei_kingaku"))            '代引品課税金額
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(dr("daibiki_shinainshizei_kingaku"))      '代引品内消費税金額
            ' "#,##0" adds thousands separators, so 12345 is shown as "12,345" and a zero amount
            ' as "0".
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(dr("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(dr("daibiki_shinasokin_kingaku"))                '代引品送金金額
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(dr("daibiki_shinasokin_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(dr("daibiki_shinasokin_amn"))                        '代引品送金金額
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(dr("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        'Levure
        With m_form.Ucl420107H02P01V01_Value_131
            '区庫利用区分
            If "1".Equals(DBHelper.GetString(dr("kukoriyo_kbn"))) Then
                ' Only "1" selects the use option; blank or any other value selects option 0.
                .rdoKukoriyo_kbn1.Checked = True
            Else
                .rdoKukoriyo_kbn0.Checked = True
            End If

            '区庫
            .cmbKuko_delvrydaynumutlmapIds.SelectedValue = Core.ReplaceNullValueAsString(dr("kuko_delvrydaynumutlmapIds"), "") & "," & _
                                                           Core.ReplaceNullValueAsString(dr("kuko_delvrydaynumpslnum"), "") & "," & _
                                                           Core.ReplaceNullValueAsString(dr("kuko_delvrydaynumobscod"), "")

            '利用便名
            .txtRiyobin_nm.Text = DBHelper.GetString(dr("riyobin_nm"))

            '余暇
            .cmbLeisure_kbn.SelectedValue = DBHelper.GetString(dr("leisure_kbn"))

            'クラブ
            .txtPlay_ymd.Text = DBHelper.GetString(dr("play_ymd"))
            ' The hour combo is matched by value, so a stored hour missing from the list leaves
            ' the combo without a match.
            .cmbPlay_hh.SelectedValue = DBHelper.GetString(dr("play_hh"))
            .txtClub_honsu.Text = DBHelper.GetString(dr("club_honsu"))

            '封緘戻属日
            .txtFukurosyuka_ymd.Text = DBHelper.GetString(dr("fukurosyuka_ymd"))

        End With

        '届け予定
        With m_form.Ucl420107H02P01V01_Value_141
            ' The group name shown next to the code is looked up from the group master by the code
            ' just written.
            .txtTodoke_group_cd.Text = DBHelper.GetString(dr("todoke_group_cd"))

            '届け先グループ名
            .lblTodoke_group_nm.Text = Entity.T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
        End With

        '届け先
        With m_form.Ucl420107H02P01V01_Value_041
            ' The zip is written first because the sort-number lookup below reads the control's
            ' Value.
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(dr("todoke_kokyaku_zip"))

            '仕分番号・配達店
            Dim todokeSrtData As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            ' With a match, the label joins the three sort-number parts with dashes and shiwake_no
            ' joins them without. For example, "12", "345" and "67" become "12-345-67" and
            ' "1234567". Without a match, all four fields are blanked so no previous page's values
            ' remain.
            If todokeSrtData.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = todokeSrtData.Rows(0)("SrtNumTmnNum").ToString & "-" & _
                                              todokeSrtData.Rows(0)("SrtNumDlvStoNum").ToString & "-" & _
                                              todokeSrtData.Rows(0)("SrtNumDlvStoSrt").ToString
                .lblHaitatsuten_nm.Text = todokeSrtData.Rows(0)("OfficeName").ToString
                .shiwake_no = todokeSrtData.Rows(0)("SrtNumTmnNum").ToString & todokeSrtData.Rows(0)("SrtNumDlvStoNum").ToString & todokeSrtData.Rows(0)("SrtNumDlvStoSrt").ToString
                .haiten_cd = todokeSrtData.Rows(0)("DlvOBsCod").ToString
            Else
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If

            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(dr("todoke_kokyaku_adr1"))
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(dr("todoke_kokyaku_adr2"))
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(dr("todoke_kokyaku_adr3"))
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(dr("todoke_kokyaku1_nm"))
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(dr("todoke_kokyaku2_nm"))
            ' A template with a blank honorific defaults the combo to "0". A stored request writes
            ' the value as it is.
            If ProcessMode = "1" Then

                If DBHelper.GetString(dr("todoke_keisho_kbn")).Trim = "" Then
                    .cmbTodoke_keisho_kbn.SelectedValue = "0"
                Else
                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dr("todoke_keisho_kbn"))
                End If

            Else
                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dr("todoke_keisho_kbn"))
            End If
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dr("todoke_kokyaku_key_cd"))
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(dr("todoke_kokyaku_tel"))
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(dr("todoke_mail1_adr"))

            '局留区分
            If DBHelper.GetString(dr("todoke_kyokudome_kbn")) = "1" Then
                ' Only "1" checks the post-office hold box.
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If

            ' The text box named for the zip is filled from the branch name column, while the zip
            ' itself is kept in a property. GetData reverses this mapping.
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(dr("todoke_kyokudome_shiten_nm"))
            .todoke_kyokudome_adr = DBHelper.GetString(dr("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(dr("todoke_kyokudome_zip"))
            Dim adr As String = DBHelper.GetString(dr("todoke_kyokudome_adr"))
            ' A non-empty address is shown in parentheses, for example "(X)". An empty one clears
            ' the label.
            If Not String.IsNullOrEmpty(adr) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            '*********局留メール*********
            If DBHelper.GetString(dr("todoke_kyokudomemail_kbn")) = "1" Then
                ' Each of the three destination mail flags selects option 1 only for "1"; any
                ' other value, including blank, selects option 0.
                .rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If

            '*********配達メール*********
            If DBHelper.GetString(dr("todoke_haitatsumail_kbn")) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True

            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True

            End If

            '*********再配達メール*********
            If DBHelper.GetString(dr("todoke_saihaitatsumail_kbn")) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True

            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True

            End If

        End With

        '依頼者
        With m_form.Ucl420107H02P01V01_Value_05_021

            ' Same-as flags check their box only for "1".
            If "1".Equals(DBHelper.GetString(dr("goirai_riyo_doitsu_kbn"))) Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If

            If "1".Equals(DBHelper.GetString(dr("goirai_syuka_doitsu_kbn"))) Then
                .chkGoirai_syuka_doitsu_kbn1.Checked = True
            Else
                .chkGoirai_syuka_doitsu_kbn1.Checked = False
            End If

            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(dr("goirai_kokyaku_zip"))
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(dr("goirai_kokyaku_adr1"))
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(dr("goirai_kokyaku_adr2"))
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(dr("goirai_kokyaku_adr3"))
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(dr("goirai_kokyaku1_nm"))
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(dr("goirai_kokyaku2_nm"))

            ' Dashes and mask underscores are removed before the lookup. The requester JIS code
            ' found, or an empty string, goes into compareRow through setGoiraiJisCd. GetData
            ' later copies it into each snapshot.
            Dim zipStr As String = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            Dim SrtData As DataTable = T021SortNo.FindByPrimaryKey(zipStr)
            If SrtData.Rows.Count > 0 Then
                Me.setGoiraiJisCd(SrtData.Rows(0)("JISCD").ToString)
            Else
                Me.setGoiraiJisCd(String.Empty)
            End If

            ' Same honorific default rule as for the destination.
            If ProcessMode = "1" Then

                If DBHelper.GetString(dr("goirai_keisho_kbn")).Trim = "" Then
                    .cmbGoirai_keisho_kbn.SelectedValue = "0"
                Else
                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dr("goirai_keisho_kbn"))
                End If

            Else
                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dr("goirai_keisho_kbn"))
            End If

            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dr("goirai_kokyaku_key_cd"))
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(dr("goirai_kokyaku_tel"))
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(dr("goirai_mail1_adr"))

            ' This mail flag is inverted compared with the others. Only "0" selects option 0, and
            ' blank or any other value selects option 1.
            If DBHelper.GetString(dr("goirai_todokemail_kbn")) = "0" Then
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If

        End With

        '記事
        With m_form.Ucl420107H02P01V01_Value_061
            ' The two article lines are copied directly. SetKiji is the method that overwrites
            ' them from the master.
            .txtKiji1_nm.Text = DBHelper.GetString(dr("kiji1_nm"))
            .txtKiji2_nm.Text = DBHelper.GetString(dr("kiji2_nm"))
        End With

        'セット商品
        With m_form.Ucl420107H02P01V01_Value_151
            ' The code is written before its name is looked up, because the lookup reads the text
            ' box.
            .txtSetshohin_cd.Text = DBHelper.GetString(dr("setshohin_cd"))

            'セット商品名
            .lblSetshohin_nm.Text = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)

            'セット商品区分
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(dr("setshohin_kbn"))
        End With

        '貨物情報
        With m_form.Ucl420107H02P01V01_Value_07_021
            ' Each cargo handling flag checks its box only for "1". GetData writes checked boxes
            ' back as "1" and unchecked ones as "0".
            If "1".Equals(DBHelper.GetString(dr("waremono_kbn"))) Then
                .chkWaremono_kbn.Checked = True
            Else
                .chkWaremono_kbn.Checked = False
            End If

            If "1".Equals(DBHelper.GetString(dr("binrui_kbn"))) Then
                .chkBinrui_kbn.Checked = True
            Else
                .chkBinrui_kbn.Checked = False
            End If

            If "1".Equals(DBHelper.GetString(dr("shitadumi_ng_kbn"))) Then
                .chkShitadumi_ng_kbn.Checked = True
            Else
                .chkShitadumi_ng_kbn.Checked = False
            End If

            If "1".Equals(DBHelper.GetString(dr("namamono_kbn"))) Then
                .chkNamamono_kbn.Checked = True
            Else
                .chkNamamono_kbn.Checked = False
            End If

            If "1".Equals(DBHelper.GetString(dr("sakasama_ng_kbn"))) Then
                .chkSakasama_ng_kbn.Checked = True
            Else
                .chkSakasama_ng_kbn.Checked = False
            End If

            .cmbSize_kbn.SelectedValue = DBHelper.GetString(dr("size_kbn"))

            ' The over-25kg box is always cleared here, and GetData always saves "0" for it.
            .chkOver_25kg_kbn.Checked = False   '無し

            ' Under link "2" every stored value ends with option 0 selected, but the horei radios
            ' and label are locked only when the stored value is "0".
            If "0".Equals(DBHelper.GetString(dr("horei_sbt"))) Then
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoHorei_sbt0.Checked = True
                    .rdoHorei_sbt0.Enabled = False
                    .rdoHorei_sbt1.Enabled = False
                    .rdoHorei_sbt2.Enabled = False
                    .lblHorei_sbt.Enabled = False
                Else
                    .rdoHorei_sbt0.Checked = True
                End If
            End If
            If "1".Equals(DBHelper.GetString(dr("horei_sbt"))) Then
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoHorei_sbt0.Checked = True
                Else
                    .rdoHorei_sbt1.Checked = True
                End If
            End If
            If "2".Equals(DBHelper.GetString(dr("horei_sbt"))) Then
                If m_RpsSitenrenkei_kbn = "2" Then
                    .rdoHorei_sbt0.Checked = True
                Else
                    .rdoHorei_sbt2.Checked = True
                End If
            End If

            ' A template fills the piece count only when the box is enabled, so it cannot change a
            ' count that SetPageData locked for branch numbers above 1.
            If ProcessMode = "1" Then

                If .txtYuso_kosu.Enabled = True Then
                    .txtYuso_kosu.Text = DBHelper.GetString(dr("yuso_kosu"))
                End If
            Else
                'ヘッダー更新時だけ制御必要
                .txtYuso_kosu.Text = DBHelper.GetString(dr("yuso_kosu"))
            End If

            '引換金請求書枚数
            If DBHelper.GetString(dr("hikikaekin_syuyaku_kbn")) = "1" Then
                ' Only "1" checks the payment-consolidation box.
                .chkHikikaekin_syuyaku_kbn.Checked = True
            Else
                .chkHikikaekin_syuyaku_kbn.Checked = False
            End If

            '注文日
            .txtOrder_ymd.Text = DBHelper.GetString(dr("field_yobi07"))
        End With

        '商品明細
        With m_form.Ucl420107H02P01V01_Value_171
            ' Before binding, blank tax-rate codes in the detail rows are replaced with the first
            ' code of the sorted tax-rate code list, and the other codes are trimmed. The table
            ' rows are changed in place. The code list must have at least one row.
            Dim drDetail As DataRow
            'NULLの場合初期処理
            For Each drDetail In dtDetail.Rows()
                If DBHelper.GetString(drDetail("tax_rate_kbn")).Trim = "" Then
                    drDetail("tax_rate_kbn") = DBHelper.GetString(jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim
                Else
                    drDetail("tax_rate_kbn") = DBHelper.GetString(drDetail("tax_rate_kbn")).Trim
                End If
            Next
            ' The grid is bound to the same DataTable, and GetData later reads the rows back from
            ' this DataSource.
            .frgGrid.DataSource = dtDetail
        End With

        '取置き
        With m_form.Ucl420107H02P01V01_Value_081
            ' Delivery date, time zone and hold period are filled from their columns.
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(dr("haitatsushitei_ymd"))
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(dr("haitatsushitei_zon_kbn"))
            .cmbTomeoki_kikan.SelectedValue = DBHelper.GetString(dr("tomeoki_kikan"))

            ' Under link "2" the note label is blanked.
            If m_RpsSitenrenkei_kbn = "2" Then
                'BtoBの場合は備考制御しない
                .LabelEx1.Text = String.Empty

            End If
        End With

        'ネコポス
        With m_form.Ucl420107H02P01V01_Value_091
            '*********Ｙユニパックタイプ*********

            If DBHelper.GetString(dr("yupack_doitsuwari_kbn")) = "1" And DBHelper.GetString(dr("yupack_fukusuwari_kbn")) = "0" Then
                '統一使用

                .rdoYupack_doitsuwari_kbn.Checked = True
            End If
            ' Flag pairs "1/0", "0/1" and "0/0" each select one radio. "1/1" matches none and
            ' leaves the previous choice.
            If DBHelper.GetString(dr("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(dr("yupack_fukusuwari_kbn")) = "1" Then
                '複数使用

                .rdoYupack_fukusuwari_kbn.Checked = True
            End If
            If DBHelper.GetString(dr("yupack_doitsuwari_kbn")) = "0" And DBHelper.GetString(dr("yupack_fukusuwari_kbn")) = "0" Then
                '割引なし

                .rdoWari_kbn0.Checked = True
            End If

            ' The amounts are read as Long; the displayed totals below are built from them.
            Dim unchin_amn As Long = DBHelper.GetLong(dr("unchin_amn"))
            Dim fukurounchin_amn As Long = DBHelper.GetLong(dr("fukurounchin_amn"))
            Dim kihonryokin_amn As Long = DBHelper.GetLong(dr("kihonryokin_amn"))
            Dim warimashi_amn As Long = DBHelper.GetLong(dr("warimashi_amn"))
            Dim horei_amn As Long = DBHelper.GetLong(dr("horei_amn"))
            Dim waribiki_amn As Long = DBHelper.GetLong(dr("waribiki_amn"))
            Dim yuubinsyokei_amn As Long = DBHelper.GetLong(dr("yuubinsyokei_amn"))
            Dim daibiki_hikikae_amn As Long = DBHelper.GetLong(dr("daibiki_hikikae_amn"))
            Dim chosei_amn As Long = DBHelper.GetLong(dr("chosei_amn"))
            Dim sonota_amn As Long = DBHelper.GetLong(dr("sonota_amn"))
            Dim unchinshohizei_amn As Long = DBHelper.GetLong(dr("unchinshohizei_amn"))
            Dim ryosyu_amn As Long = DBHelper.GetLong(dr("ryosyu_amn"))

            Dim ryokin_unchin_amt As Long
            Dim tokushu_ryokin_amt As Long
            Dim unchin_total_amt As Long
            '料金
            ryokin_unchin_amt = (unchin_amn + fukurounchin_amn - waribiki_amn)
            '特殊料金
            tokushu_ryokin_amt = warimashi_amn + daibiki_hikikae_amn
            '運賃総額
            unchin_total_amt = ryosyu_amn

            ' Fare = unchin + fukurounchin − waribiki, special charge = warimashi +
            ' daibiki_hikikae, and the total shown is ryosyu_amn on its own. For example, 1000 +
            ' 200 − 100 is shown as "1,100", and 300 + 260 as "560".
            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total_amt.ToString("#,##0")
        End With


        'フリー項目
        With m_form.Ucl420107H02P01V01_Value_161
            ' The ten free note fields are copied one to one.
            .txtFree_biko01.Text = DBHelper.GetString(dr("free_biko01"))
            .txtFree_biko02.Text = DBHelper.GetString(dr("free_biko02"))
            .txtFree_biko03.Text = DBHelper.GetString(dr("free_biko03"))
            .txtFree_biko04.Text = DBHelper.GetString(dr("free_biko04"))
            .txtFree_biko05.Text = DBHelper.GetString(dr("free_biko05"))
            .txtFree_biko06.Text = DBHelper.GetString(dr("free_biko06"))
            .txtFree_biko07.Text = DBHelper.GetString(dr("free_biko07"))
            .txtFree_biko08.Text = DBHelper.GetString(dr("free_biko08"))
            .txtFree_biko09.Text = DBHelper.GetString(dr("free_biko09"))
            .txtFree_biko10.Text = DBHelper.GetString(dr("free_biko10"))
        End With

        '印刷№
        With m_form.Ucl420107H02P01V01_Value_02_021

            ' A blank print number keeps the blank for a stored request. For a template it
            ' auto-selects index 1 when the combo is enabled, has exactly two items and has
            ' nothing or the first item selected.
            If DBHelper.GetString(dr("print_no")).Trim.Equals(String.Empty) Then

                If ProcessMode = "2" Then
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(dr("print_no")).Trim
                Else
                    If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled() Then
                        .cmbPrint_no.SelectedIndex = 1
                    End If
                End If

            Else

                ' A non-blank print number is selected by value.
                .cmbPrint_no.SelectedValue = DBHelper.GetString(dr("print_no")).Trim

            End If

        End With

        ' BaseDate starts as the current time. When calculateSoutatsuDate returns True, the label
        ' shows BaseDate as yyyy/MM/dd followed by therfordefault.
        Dim BaseDate As DateTime = DateTime.Now

        '総達希望日
        Dim therfordefault As String = String.Empty
        ' Under link "2" the expected-date label is blanked and no calculation is made.
        If m_RpsSitenrenkei_kbn = "2" Then

            m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Empty

        Else

            If calculateSoutatsuDate(dtHead, BaseDate, therfordefault) Then
                '予定日ラベル
                m_form.Ucl420107H02P01V01_Value_081.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", BaseDate, therfordefault)
            End If

        End If

    End Sub

    ''' <summary>
    ''' テンプレートSetting
    ''' </summary>
    ''' <param name="tpl_id"></param>
    ''' <remarks></remarks>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)
        ' Template settings, when any exist, drive group display and control enabling. With no
        ' rows the form is left as it is.
        Dim templateSettingData As DataTable = EntTemplate.SelectSettingData(tpl_id)
        If templateSettingData.Rows.Count > 0 Then
            SetGroupPlus(m_form.Controls, InitGroupPlusTable(templateSettingData))
            SetControlEnable(m_form.Controls, templateSettingData)
        End If
    End Sub

    ''' <summary>
    ''' フォームクリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearView()
        'コントロール値クリア
        Me.ClearView(m_form.Controls)
        ' The base ClearView runs first over all controls. Then each user control that keeps its
        ' own state clears itself.
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        '前回入力保存項目の初期化
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        ' The last-entered customer keys are reset so the next entry does not treat them as
        ' repeats.
        m_form.LastGoirai_kokyaku_key_cd = String.Empty
        m_form.LastShukka_kokyaku_key_cd = String.Empty
        ' The COD goods amount property is reset separately from its text box.
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = 0
        m_form.Ucl420107H02P01V01_Value_121.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
    End Sub

    ''' <summary>
    ''' 連行時画面クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearContinuousView()
        ' Clears the screen for the next request in continuous entry. Which fields clear follows
        ' the selected template's settings, and without settings rows no field values are cleared.
        Dim templateSettingData As DataTable = EntTemplate.SelectSettingData(m_form.cmbTemplate.SelectedValue.ToString)
        ' The group controls that SetPageData locks are unlocked again for new entry.
        m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Enabled = True

        If templateSettingData.Rows.Count > 0 Then
            'コントロール値クリア
            ClearContinuousView(m_form.Controls, templateSettingData)
        End If

        With m_form.Ucl420107H02P01V01_Value_02_021
            ' Same auto-selection of index 1 as in SetFormData for a template.
            If (.cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled()) Then
                .cmbPrint_no.SelectedIndex = 1
            End If

            ' Link "2" always returns to the second charge option.
            If m_RpsSitenrenkei_kbn = "2" Then
                .rdoChaku_sbt.Checked = True
            End If
        End With


        m_form.Ucl420107H02P01V01_Value_141.ClearView()

        ' The destination controls are enabled only when the group code is blank after clearing,
        ' the same rule SetTodokeGroup applies.
        If m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
            m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
        Else
            m_form.Ucl420107H02P01V01_Value_041.SetControls(False)
        End If

        m_form.Ucl420107H02P01V01_Value_151.ClearView()

        ' Branch number 0 takes SetSbtEnable's first branch, which enables all charge and security
        ' radios.
        If m_RpsSitenrenkei_kbn <> "2" Then
            Me.SetSbtEnable(0)
        End If

        '連行時、敬称は初期値に戻す
        m_form.Ucl420107H02P01V01_Value_041.cmbTodoke_keisho_kbn.Enabled = False
        m_form.Ucl420107H02P01V01_Value_041.cmbTodoke_keisho_kbn.SelectedValue = "0"

        m_form.Ucl420107H02P01V01_Value_05_021.cmbGoirai_keisho_kbn.Enabled = False
        m_form.Ucl420107H02P01V01_Value_05_021.cmbGoirai_keisho_kbn.SelectedValue = "0"

        '連行入力時、差出人の敬称が「空」時にNULLエラーとなる
        m_form.Ucl420107H02P01V01_Value_121.cmbSyuka_keisho_kbn.Enabled = False
        ' The sender honorific gets a value so that a blank combo does not cause a NULL error in
        ' continuous entry.
        m_form.Ucl420107H02P01V01_Value_121.cmbSyuka_keisho_kbn.SelectedValue = "0"

    End Sub

    ''' <summary>
    ''' 連行時画面クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearLoginView()
        'コントロール値クリア
        Me.ClearView(m_form.Controls)
        ' Same clearing as ClearView, but without resetting the last-entered keys or the COD goods
        ' amount property.
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_121.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
    End Sub

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="T070DpcPlnTrxData"></param>
    ''' <param name="argFlg"></param>
    ''' <remarks></remarks>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        '明細用
        Dim T070DpcPlnTrxBDwEntity As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxBDw

        ' Detail is replaced with a new list on each call. Head fields are assigned only where a
        ' branch writes them, so any field left unassigned keeps the value the target record
        ' already had.
        T070DpcPlnTrxData.Detail = New System.Collections.ArrayList

        ' Input category "7", detail number 1, branch 1 and postal type "0" are fixed for every
        ' record built here.
        T070DpcPlnTrxData.Head.input_kbn = "7"
        'テンプレート番号
        If Not m_form.cmbTemplate.SelectedValue Is Nothing Then

            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(m_form.cmbTemplate.SelectedValue)

        End If
        ' With argFlg 1 and no selection, template_no keeps its prior value; with argFlg 2 it
        ' becomes Nothing.
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            'テンプレートがないので NULL設定
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If

        '明細番号
        T070DpcPlnTrxData.Head.meisai_no = "1"
        '明細枝番
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"
        T070DpcPlnTrxData.Head.yubin_sbt = "0"

        '差出人
        With m_form.Ucl420107H02P01V01_Value_121
            T070DpcPlnTrxData.Head.syuka_renkei_kbn = .syuka_renkei_kbn
            T070DpcPlnTrxData.Head.lin_shop_cop_cd = .lin_shop_cop_cd
            T070DpcPlnTrxData.Head.syuka_iraisaki_tensho_cd = .lin_shop_cd


            '表示されている項目のみ対応
            If .cmbLin_shop_cop_cd.Visible Then
                T070DpcPlnTrxData.Head.lin_shop_nm = .cmbLin_shop_cop_cd.Text
            End If
            If .txtSyuka_iraisaki_tensho_cd.Visible Then
                T070DpcPlnTrxData.Head.lin_shop_nm = .txtSyuka_iraisaki_tensho_cd.Text

            End If

            ' Masked input loses "_" and "-", and dates lose "/", so the record holds digits only,
            ' for example "12345678".
            T070DpcPlnTrxData.Head.syuka_kokyaku_zip = .txtSyuka_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
            T070DpcPlnTrxData.Head.syuka_ymd = .txtSyuka_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.syuka_zon_kbn = DBHelper.GetString(.cmbSyuka_zon_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.syuka_kokyaku_adr1 = .txtSyuka_kokyaku_adr1.Text
            T070DpcPlnTrxData.Head.syuka_kokyaku_adr2 = .txtSyuka_kokyaku_adr2.Text
            T070DpcPlnTrxData.Head.syuka_kokyaku_adr3 = .txtSyuka_kokyaku_adr3.Text
            T070DpcPlnTrxData.Head.syuka_kokyaku1_nm = .txtSyuka_kokyaku1_nm.Text
            T070DpcPlnTrxData.Head.syuka_kokyaku2_nm = .txtSyuka_kokyaku2_nm.Text
            T070DpcPlnTrxData.Head.syuka_keisho_kbn = DBHelper.GetString(.cmbSyuka_keisho_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.syuka_kokyaku_key_cd = .txtSyuka_kokyaku_key_cd.Text
            T070DpcPlnTrxData.Head.syuka_kokyaku_tel = .txtSyuka_kokyaku_tel.Text
        End With

        '発着/代引/請求
        With m_form.Ucl420107H02P01V01_Value_01_011
            T070DpcPlnTrxData.Head.uketsuke_ymd = .txtUketsuke_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            ' Option 1 is saved as YUPACK_KANYI and option 2 as YUBIAN_KANYI.
            If .rdoHaisoyoteitime_kbn1.Checked Then
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
            T070DpcPlnTrxData.Head.syukka_kigen_ymd = .txtSyukka_kigen_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.tochaku_kigen_ymd = .txtTochaku_kigen_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.okyakusama_kanri_no = .txtOkyakusama_kanri_no.Text
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            T070DpcPlnTrxData.Head.tsuiseki_no = .txtTsuiseki_no.Text
            T070DpcPlnTrxData.Head.daihyo_tsuiseki_no = .txtDaihyo_tsuiseki_no.Text
        End With

        '基本
        With m_form.Ucl420107H02P01V01_Value_02_021
            '基本料金
            If .rdoMoto_sbt.Checked Then
                ' Each charge radio writes a fixed flag pair. If no radio is checked, both flags
                ' keep their prior values.
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If
            If .rdoChaku_sbt.Checked Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "1"
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            End If
            If .rdoDaibiki_sbt.Checked Then
                T070DpcPlnTrxData.Head.motochaku_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If

            '確認セキュリティー料金
            If .rdoKakitome_security_sbt0.Checked Then
                ' Only two security values are produced: "0" and "2".
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If


            '印刷№
            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(.cmbPrint_no.SelectedValue)
            ' Thousands separators are removed, so "1,234" is saved as "1234".
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")
        End With

        '代引
        With m_form.Ucl420107H02P01V01_Value_031
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")
            ' These amounts come from the control's numeric properties, not its text boxes.
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString
        End With

        'Levure
        Dim custring As String
        Dim cuarrstr() As String
        With m_form.Ucl420107H02P01V01_Value_131

            '区庫利用区分
            If .rdoKukoriyo_kbn0.Checked Then
                ' Option 0 gives "0" and any other state gives "1".
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.kukoriyo_kbn = "1"
            End If

            '区庫
            custring = DBHelper.GetString(.cmbKuko_delvrydaynumutlmapIds.SelectedValue)
            ' The combo value is the three fields joined with commas by SetFormData. Split turns
            ' "A,B,C" back into A, B and C, and an empty selection saves all three as Nothing.
            If Not custring.Equals(String.Empty) Then
                cuarrstr = custring.Split(","c)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = cuarrstr(0)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = cuarrstr(1)
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = cuarrstr(2)
            Else

                T070DpcPlnTrxData.Head.kuko_delvrydaynumutlmapIds = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumpslnum = Nothing
                T070DpcPlnTrxData.Head.kuko_delvrydaynumobscod = Nothing

            End If

            '利用便名
            T070DpcPlnTrxData.Head.riyobin_nm = .txtRiyobin_nm.Text

            '余暇
            T070DpcPlnTrxData.Head.leisure_kbn = DBHelper.GetString(.cmbLeisure_kbn.SelectedValue)

            'クラブ
            T070DpcPlnTrxData.Head.play_ymd = .txtPlay_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.play_hh = DBHelper.GetString(.cmbPlay_hh.SelectedValue)
            T070DpcPlnTrxData.Head.club_honsu = .txtClub_honsu.Text

            '封緘戻属日
            T070DpcPlnTrxData.Head.fukurosyuka_ymd = .txtFukurosyuka_ymd.Text.Replace("/", "")
        End With


        '届け予定
        With m_form.Ucl420107H02P01V01_Value_141
            T070DpcPlnTrxData.Head.todoke_group_cd = .txtTodoke_group_cd.Text
        End With


        '届け先
        With m_form.Ucl420107H02P01V01_Value_041
            '連行初回時表示制御
            If Not (argFlg = 2 _
                  And Connection.DBHelper.GetInt(yuso_kosu) >= 2 _
                  And Not (tempData.Head.todoke_group_cd = "")) Then

                ' Destination fields are read from the screen whenever the condition above does
                ' not hold.
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = .txtTodoke_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text


                ' IIf returns an Object, which GetString turns into "1" or "0".
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked, "1", "0"))

                ' The hold zip comes from the property and the branch name from the text box,
                ' reversing SetFormData's mapping.
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text

                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd

                '*********局留メール*********
                If .rdoTodoke_kyokudomemail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "1"
                End If

                '*********配達メール*********
                If .rdoTodoke_haitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "1"
                End If

                '*********再配達メール*********
                If .rdoTodoke_saihaitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "1"
                End If
            Else
                ' This branch is reached when argFlg is 2, the stored yuso_kosu is 2 or more and
                ' tempData has a delivery group code. Every destination field is then written
                ' as Nothing. If that holds for both snapshots, destination edits are
                ' invisible to the unsaved-changes check. The test reads the yuso_kosu field
                ' and tempData, not the record being filled.
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = Nothing
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = Nothing
                T070DpcPlnTrxData.Head.todoke_mail1_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_mail2_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = Nothing
                T070DpcPlnTrxData.Head.shiwake_no = Nothing
                T070DpcPlnTrxData.Head.haiten_cd = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = Nothing
            End If

        End With

        '依頼者
        With m_form.Ucl420107H02P01V01_Value_05_021
            ' Checkboxes are saved as "1" when checked and "0" otherwise.
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked, "1", "0"))
            T070DpcPlnTrxData.Head.goirai_syuka_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_syuka_doitsu_kbn1.Checked, "1", "0"))

            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = .txtGoirai_kokyaku_zip.Text.Replace("_", "").Replace("-", "")
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text

            If .rdoGoirai_todokemail_kbn0.Checked Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
            ' The postcard flag is always "0".
            T070DpcPlnTrxData.Head.goirai_todokehagaki_kbn = "0"

        End With

        '記事
        With m_form.Ucl420107H02P01V01_Value_061
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text
        End With

        'セット商品
        With m_form.Ucl420107H02P01V01_Value_151
            T070DpcPlnTrxData.Head.setshohin_cd = .txtSetshohin_cd.Text
            T070DpcPlnTrxData.Head.setshohin_kbn = DBHelper.GetString(.cmbSetshohin_kbn.SelectedValue)

        End With

        '貨物情報
        With m_form.Ucl420107H02P01V01_Value_07_021
            ' Each handling checkbox is saved as "1" when checked and "0" otherwise.
            If (.chkWaremono_kbn.Checked = False) Then
                T070DpcPlnTrxData.Head.waremono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.waremono_kbn = "1"
            End If

            If (.chkBinrui_kbn.Checked = False) Then
                T070DpcPlnTrxData.Head.binrui_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.binrui_kbn = "1"
            End If

            If (.chkShitadumi_ng_kbn.Checked = False) Then
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.shitadumi_ng_kbn = "1"
            End If

            If (.chkNamamono_kbn.Checked = False) Then
                T070DpcPlnTrxData.Head.namamono_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.namamono_kbn = "1"
            End If

            If (.chkSakasama_ng_kbn.Checked = False) Then
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.sakasama_ng_kbn = "1"
            End If

            T070DpcPlnTrxData.Head.size_kbn = DBHelper.GetString(.cmbSize_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.over_25kg_kbn = "0"

            ' Three independent checks. If no horei radio is checked, horei_sbt keeps its prior
            ' value.
            If .rdoHorei_sbt0.Checked Then 'デフォルト
                T070DpcPlnTrxData.Head.horei_sbt = "0"
            End If
            If .rdoHorei_sbt1.Checked = True Then
                T070DpcPlnTrxData.Head.horei_sbt = "1"
            End If
            If .rdoHorei_sbt2.Checked = True Then
                T070DpcPlnTrxData.Head.horei_sbt = "2"
            End If

            '送り個数
            T070DpcPlnTrxData.Head.yuso_kosu = .txtYuso_kosu.Text.Replace(",", "")

            '引換金請求書枚数
            If .chkHikikaekin_syuyaku_kbn.Checked Then
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "1"
            Else
                T070DpcPlnTrxData.Head.hikikaekin_syuyaku_kbn = "0"
            End If

            '注文日
            T070DpcPlnTrxData.Head.field_yobi07 = DBHelper.GetString(.txtOrder_ymd.Text).Replace("/", "")

        End With

        '商品明細
        With m_form.Ucl420107H02P01V01_Value_171

            ' intYusoKosu totals the quantities. intRow renumbers the details from 1 in grid
            ' order, whatever numbers they had when stored.
            Dim intYusoKosu As Integer = 0
            Dim intRow As Integer = 1
            ' With no DataSource, Detail stays empty and sou_kosu becomes "0".
            If Not .frgGrid.DataSource Is Nothing Then
                Dim dr As DataRow
                For Each dr In CType(.frgGrid.DataSource, DataTable).Rows
                    T070DpcPlnTrxBDwEntity = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxBDw
                    Dim drshin As DataRow

                    T070DpcPlnTrxBDwEntity.m_Detail.meisai_no = DBHelper.GetString(intRow)
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_cd = DBHelper.GetString(dr("shohin_cd"))
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_nm = DBHelper.GetString(dr("shohin_nm"))
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_suryo = DBHelper.GetString(dr("shohin_suryo")).Replace(",", "")
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_jyuryo = DBHelper.GetString(dr("shohin_jyuryo")).Replace(",", "")
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_tanka = DBHelper.GetString(dr("shohin_tanka")).Replace(",", "")
                    T070DpcPlnTrxBDwEntity.m_Detail.tax_rate_kbn = DBHelper.GetString(dr("tax_rate_kbn")).Trim
                    T070DpcPlnTrxBDwEntity.m_Detail.shohin_kingaku = DBHelper.GetString(dr("shohin_kingaku")).Replace(",", "")

                    ' When the product is in the master, the ten notes come from the master row;
                    ' otherwise they come from the grid row.
                    drshin = T070PdtMst.FindByPrimaryKeyNotSetShohin(T070DpcPlnTrxBDwEntity.m_Detail.shohin_cd, Nothing)
                    If Not drshin Is Nothing Then
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko01 = drshin("shohin_biko01").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko02 = drshin("shohin_biko02").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko03 = drshin("shohin_biko03").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko04 = drshin("shohin_biko04").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko05 = drshin("shohin_biko05").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko06 = drshin("shohin_biko06").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko07 = drshin("shohin_biko07").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko08 = drshin("shohin_biko08").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko09 = drshin("shohin_biko09").ToString
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko10 = drshin("shohin_biko10").ToString
                    Else
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko01 = DBHelper.GetString(dr("shohin_biko01"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko02 = DBHelper.GetString(dr("shohin_biko02"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko03 = DBHelper.GetString(dr("shohin_biko03"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko04 = DBHelper.GetString(dr("shohin_biko04"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko05 = DBHelper.GetString(dr("shohin_biko05"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko06 = DBHelper.GetString(dr("shohin_biko06"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko07 = DBHelper.GetString(dr("shohin_biko07"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko08 = DBHelper.GetString(dr("shohin_biko08"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko09 = DBHelper.GetString(dr("shohin_biko09"))
                        T070DpcPlnTrxBDwEntity.m_Detail.shohin_biko10 = DBHelper.GetString(dr("shohin_biko10"))
                    End If

                    ' Each detail is a new entity object, so the records in the list do not share
                    ' state.
                    T070DpcPlnTrxData.Detail.Add(T070DpcPlnTrxBDwEntity)


                    intRow += 1

                    ' Quantities are summed after commas are removed. For example, "1,200" and "3"
                    ' give sou_kosu "1203".
                    intYusoKosu += DBHelper.GetInt(DBHelper.GetString(dr("shohin_suryo")).Replace(",", ""))

                Next
            End If

            T070DpcPlnTrxData.Head.sou_kosu = DBHelper.GetString(intYusoKosu)
        End With

        '取置き
        With m_form.Ucl420107H02P01V01_Value_081
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
            T070DpcPlnTrxData.Head.tomeoki_kikan = DBHelper.GetString(.cmbTomeoki_kikan.SelectedValue)

            ' Under link "2" the note label is also blanked here, as in SetFormData.
            If m_RpsSitenrenkei_kbn = "2" Then

                'BtoBの場合は備考制御しない
                .LabelEx1.Text = String.Empty

            End If
        End With

        'ネコポス
        With m_form.Ucl420107H02P01V01_Value_091

            ' Same flag pairs as SetFormData reads. If no radio is checked, both flags keep their
            ' prior values.
            If .rdoYupack_doitsuwari_kbn.Checked = True Then
                '統一使用

                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "1"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If
            If .rdoYupack_fukusuwari_kbn.Checked = True Then
                '複数使用

                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "1"
            End If
            If .rdoWari_kbn0.Checked = True Then
                '割引なし

                T070DpcPlnTrxData.Head.yupack_doitsuwari_kbn = "0"
                T070DpcPlnTrxData.Head.yupack_fukusuwari_kbn = "0"
            End If


        End With

        'フリー項目
        With m_form.Ucl420107H02P01V01_Value_161
            ' The free notes are copied directly.
            T070DpcPlnTrxData.Head.free_biko01 = .txtFree_biko01.Text
            T070DpcPlnTrxData.Head.free_biko02 = .txtFree_biko02.Text
            T070DpcPlnTrxData.Head.free_biko03 = .txtFree_biko03.Text
            T070DpcPlnTrxData.Head.free_biko04 = .txtFree_biko04.Text
            T070DpcPlnTrxData.Head.free_biko05 = .txtFree_biko05.Text
            T070DpcPlnTrxData.Head.free_biko06 = .txtFree_biko06.Text
            T070DpcPlnTrxData.Head.free_biko07 = .txtFree_biko07.Text
            T070DpcPlnTrxData.Head.free_biko08 = .txtFree_biko08.Text
            T070DpcPlnTrxData.Head.free_biko09 = .txtFree_biko09.Text
            T070DpcPlnTrxData.Head.free_biko10 = .txtFree_biko10.Text
        End With

        '料金
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
        T070DpcPlnTrxData.Head.fukurounchin_amn = compareRow.Head.fukurounchin_amn
        T070DpcPlnTrxData.Head.kihonryokin_amn = compareRow.Head.kihonryokin_amn
        T070DpcPlnTrxData.Head.warimashi_amn = compareRow.Head.warimashi_amn
        T070DpcPlnTrxData.Head.horei_amn = compareRow.Head.horei_amn
        T070DpcPlnTrxData.Head.waribiki_amn = compareRow.Head.waribiki_amn
        T070DpcPlnTrxData.Head.yuubinsyokei_amn = compareRow.Head.yuubinsyokei_amn
        T070DpcPlnTrxData.Head.daibiki_hikikae_amn = compareRow.Head.daibiki_hikikae_amn
        T070DpcPlnTrxData.Head.chosei_amn = compareRow.Head.chosei_amn
        T070DpcPlnTrxData.Head.sonota_amn = compareRow.Head.sonota_amn
        T070DpcPlnTrxData.Head.unchinshohizei_amn = compareRow.Head.unchinshohizei_amn
        T070DpcPlnTrxData.Head.ryosyu_amn = compareRow.Head.ryosyu_amn

        ' The threshold weight also comes from compareRow.
        T070DpcPlnTrxData.Head.shikii_jyuryo = compareRow.Head.shikii_jyuryo

        '郵便番号ＪＩＳコード
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = compareRow.Head.todoke_kokyaku_jis
        ' The JIS codes come from compareRow, set by setTodokeJisCd and setGoiraiJisCd.
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = compareRow.Head.goirai_kokyaku_jis


        '代引まとめ区分
        T070DpcPlnTrxData.Head.daibiki_matome_kbn = getDaibikiMatomeKbn(T070DpcPlnTrxData)

    End Sub

    ''' <summary>
    ''' テンプレート情報取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        'データ取得処理
        GetData(tempData, 1)
        ' tempData is filled with argFlg 1 and returned as it is, so the caller and later steps
        ' share the same record.
        Return tempData
    End Function

    ''' <summary>
    ''' 印刷№更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Builds a new record containing only the fields needed for the print-number update. Every
        ' other head field is left at its default.
        Dim updata As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        updata.Head.yubin_sbt = "0"
        updata.Head.input_kbn = "7"
        updata.Head.com_member_id = SystemContext.ComMemberID
        updata.Head.com_pc_id = SystemContext.ComPcID
        updata.Head.login_user_id = SystemContext.LoginUserID

        '差出人
        With m_form.Ucl420107H02P01V01_Value_121

            ' Unlike GetData, only the store combo is read here, never the store text box.
            If .cmbLin_shop_cop_cd.Visible Then
                updata.Head.lin_shop_nm = .cmbLin_shop_cop_cd.Text
            End If
            ' Same mask stripping as GetData.
            updata.Head.syuka_kokyaku_zip = .txtSyuka_kokyaku_zip.Text.Replace("-", "").Replace("_", "")
        End With

        '基本
        With m_form.Ucl420107H02P01V01_Value_02_021

            '基本料金
            If .rdoMoto_sbt.Checked Then
                ' Same charge flag pairs as GetData.
                updata.Head.motochaku_sbt = "0"
                updata.Head.daibiki_sbt = "0"
            End If

            If .rdoChaku_sbt.Checked Then
                updata.Head.motochaku_sbt = "1"
                updata.Head.daibiki_sbt = "0"
            End If

            If .rdoDaibiki_sbt.Checked Then
                updata.Head.motochaku_sbt = "0"
                updata.Head.daibiki_sbt = "1"
            End If

            '確認セキュリティー料金
            If .rdoKakitome_security_sbt0.Checked Then
                updata.Head.kakitome_security_sbt = "0"
            Else
                updata.Head.kakitome_security_sbt = "2"
            End If

        End With

        '依頼者
        With m_form.Ucl420107H02P01V01_Value_05_021
            updata.Head.goirai_todokehagaki_kbn = "0"
        End With

        'オプション
        With m_form.Ucl420107H02P01V01_Value_07_021


            ' The ElseIf chain always yields a value, with "0" when neither option 1 nor option 2
            ' is checked.
            If .rdoHorei_sbt1.Checked = True Then
                updata.Head.horei_sbt = "1"
            ElseIf .rdoHorei_sbt2.Checked = True Then
                updata.Head.horei_sbt = "2"
            Else
                updata.Head.horei_sbt = "0"
            End If
        End With

        '取置き
        With m_form.Ucl420107H02P01V01_Value_081
            ' The delivery time zone is saved by combo value.
            updata.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
        End With

        'Levure
        With m_form.Ucl420107H02P01V01_Value_131

            '区庫利用区分
            If .rdoKukoriyo_kbn0.Checked Then
                ' Same mapping as GetData.
                updata.Head.kukoriyo_kbn = "0"
            Else
                updata.Head.kukoriyo_kbn = "1"
            End If


            '余暇
            updata.Head.leisure_kbn = DBHelper.GetString(.cmbLeisure_kbn.SelectedValue)

        End With

        With m_form.Ucl420107H02P01V01_Value_131

            '封緘戻属日
            If Not .txtFukurosyuka_ymd.Text.Trim = String.Empty Then
                ' Written only when non-blank, and with its slashes as displayed; GetData removes
                ' them.
                updata.Head.fukurosyuka_ymd = .txtFukurosyuka_ymd.Text
            End If

        End With

        Return updata
    End Function

    ''' <summary>
    ''' 記事選択時の処理
    ''' </summary>
    ''' <param name="MstKiji1">記事1</param>
    ''' <param name="MstKiji2">記事2</param>
    ''' <remarks></remarks>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        Dim dr As DialogResult


        With m_form
            ' When both article lines are blank they are filled without asking. Otherwise the
            ' confirmation is shown, and both lines are overwritten only on OK.
            If .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" AndAlso .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "" Then
                .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2

            Else
                dr = MessageBox.Show(MessageManger.GetMessage("I0742010216"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If dr = DialogResult.OK Then
                    .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                    .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
                End If
            End If


        End With
    End Sub


    ''' <summary>
    ''' sbt制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSbtEnable(ByVal yuso_kosu_eda_no As Integer)

        ' Branch 0 enables all radios, and the COD amount boxes only when COD is checked. Branch 1
        ' enables the radios. Branch 2 or more locks them. For branch numbers above 1, the COD
        ' amounts are also locked when COD and the payment-consolidation box are both checked.
        With m_form.Ucl420107H02P01V01_Value_02_021

            If yuso_kosu_eda_no < 1 Then
                '枝番0
                .rdoChaku_sbt.Enabled = True
                .rdoDaibiki_sbt.Enabled = True
                .rdoMoto_sbt.Enabled = True

                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True

                '代引品額
                If .rdoDaibiki_sbt.Checked Then
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                End If


            Else
                If yuso_kosu_eda_no > 1 Then
                    '枝番2以降
                    .rdoChaku_sbt.Enabled = False
                    .rdoDaibiki_sbt.Enabled = False
                    .rdoMoto_sbt.Enabled = False

                    .rdoKakitome_security_sbt0.Enabled = False
                    .rdoKakitome_security_sbt2.Enabled = False
                Else
                    '枝番1
                    .rdoChaku_sbt.Enabled = True
                    .rdoDaibiki_sbt.Enabled = True
                    .rdoMoto_sbt.Enabled = True

                    .rdoKakitome_security_sbt0.Enabled = True
                    .rdoKakitome_security_sbt2.Enabled = True
                End If

                '2枚目以降の場合に、弊社取扱い選択時は枚数以外非活性となります。
                If .rdoDaibiki_sbt.Checked AndAlso m_form.Ucl420107H02P01V01_Value_07_021.chkHikikaekin_syuyaku_kbn.Checked AndAlso yuso_kosu_eda_no > 1 Then
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                ElseIf .rdoDaibiki_sbt.Checked Then
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = True
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinadai_kingaku.Enabled = False
                    Me.m_form.Ucl420107H02P01V01_Value_031.txtDaibiki_shinashohizei_kingaku.Enabled = False
                End If

            End If

            ' Security option 2 locks horei option 2. Otherwise horei option 2 is enabled, and if
            ' it is selected the security panel is locked and security is forced to option 0.
            If .rdoKakitome_security_sbt2.Checked Then
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
            Else
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True

                If m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Value = True Then
                    .pnlKakitome_security_sbt.Enabled = False
                    .lblKakitome_security_sbt.Enabled = False
                    .rdoKakitome_security_sbt0.Checked = True
                Else
                    .pnlKakitome_security_sbt.Enabled = True
                    .lblKakitome_security_sbt.Enabled = True
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' セット商品への制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetSetShohin()
        Dim setShohinCd As String
        Dim setshohinNm As String
        With m_form.Ucl420107H02P01V01_Value_151
            ' A blank set-product code clears the name and allows every detail column to be
            ' edited.
            setShohinCd = .txtSetshohin_cd.Text.Trim

            If setShohinCd = String.Empty Then
                .lblSetshohin_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_171.SetView(True) 'セット商品cd 未入力の場合 全項目入力可能
                Return
            End If

            'セット商品名を取得して判定
            setshohinNm = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)

            ' A code with no name in the group master is treated like a blank code.
            If setshohinNm = String.Empty Then
                m_form.Ucl420107H02P01V01_Value_171.SetView(True) 'セット商品cd未設定　全項目入力可能
                Return
            End If

            ' With a valid set product, the set control refreshes and the detail grid allows only
            ' the product code and name to be edited.
            .SetView()

            m_form.Ucl420107H02P01V01_Value_171.SetView(False) 'セット商品設定　商品cd商品名以外非活性

        End With
    End Sub

    ''' <summary>
    ''' 基本料金制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MotochakuCheck()
        ' Enables the COD amount inputs only for a COD charge with a branch number of 0 or 1.
        Dim cvs_hanbetsu_cd As String

        With m_form.Ucl420107H02P01V01_Value_031
            '代引品額入力不可
            If m_form.Ucl420107H02P01V01_Value_02_021.rdoDaibiki_sbt.Checked AndAlso _
               Connection.DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no) <= 1 Then

                '代引品額
                .txtDaibiki_shinadai_kingaku.Enabled = True

                '消費税区分変動
                If .ChkTaxKbn() = "1" Then
                    ' The tax box is editable only when ChkTaxKbn returns "1"; otherwise it is
                    ' locked at "0".
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If

                .btnDaibiki.Enabled = True
                .lblDaibiki_shinadai_kingaku.Enabled = True ' 画面端のラベル
                .lblDaibiki_shinashohizei_kingaku.Enabled = True ' 画面端のラベル
                '円
                .lblDaibiki_shinainshizei_kingaku2.Enabled = True '代引品内消費税額
                .lblDaibiki_shinainshizei_kingaku.Enabled = True '代引品内消費税額
                .lblDaibiki_shinasokin_kingaku2.Enabled = True
                .lblDaibiki_shinasokin_kingaku.Enabled = True
                '円
                .lblDaibiki_shinasokin_amn2.Enabled = True '代引品送金金額
                .lblDaibiki_shinasokin_amn.Enabled = True '代引品送金金額
            Else
                ' Outside COD the amount boxes are locked and reset to "0", except when
                ' cvs_hanbetsu_cd is "1", where the text is kept.
                .txtDaibiki_shinadai_kingaku.Enabled = False
                .txtDaibiki_shinashohizei_kingaku.Enabled = False
                cvs_hanbetsu_cd = DBHelper.GetString(tempData.Head.cvs_hanbetsu_cd).Trim
                If Not cvs_hanbetsu_cd = "1" Then
                    .txtDaibiki_shinadai_kingaku.Text = "0"
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If

                .btnDaibiki.Enabled = False
                .lblDaibiki_shinadai_kingaku.Enabled = False ' 画面端のラベル
                .lblDaibiki_shinashohizei_kingaku.Enabled = False ' 画面端のラベル
                '円
                .lblDaibiki_shinainshizei_kingaku2.Enabled = False '代引品内消費税額
                .lblDaibiki_shinainshizei_kingaku.Enabled = False '代引品内消費税額
                .lblDaibiki_shinasokin_kingaku2.Enabled = False
                .lblDaibiki_shinasokin_kingaku.Enabled = False
                '円
                .lblDaibiki_shinasokin_amn2.Enabled = False '代引品送金金額
                .lblDaibiki_shinasokin_amn.Enabled = False '代引品送金金額

                ' The control's ClearView runs after the amounts are reset.
                .ClearView()
            End If

        End With

        '基本料金
        If m_form.Ucl420107H02P01V01_Value_02_021.rdoChaku_sbt.Checked Then

            'ネコポス入力不可
            m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = False

            ' The second charge option locks the Nekopos discount radios; every other charge
            ' option unlocks them.
            m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = False
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = False
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = False

        Else

            m_form.Ucl420107H02P01V01_Value_091.lblWari_kbn.Enabled = True

            m_form.Ucl420107H02P01V01_Value_091.rdoWari_kbn0.Enabled = True
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_doitsuwari_kbn.Enabled = True
            m_form.Ucl420107H02P01V01_Value_091.rdoYupack_fukusuwari_kbn.Enabled = True

        End If


    End Sub

    ''' <summary>
    ''' セキュリティー料金選択時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SecurityCheck()
        ' Security option 0 locks the damage-request count and clears it. Any other option unlocks
        ' it and locks horei option 2.
        With m_form.Ucl420107H02P01V01_Value_02_021
            '確認セキュリティー料金「確認」時(0)

            If .rdoKakitome_security_sbt0.Checked = True Then

                .lblSongaiyosyo_amn.Enabled = False
                .txtSongaiyosyo_amn.Enabled = False

                'BtoBの場合はオプションのコントロール制御しない
                If m_RpsSitenrenkei_kbn <> "2" Then
                    ' Horei option 2 is unlocked for security option 0, except under link "2".
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True
                End If
                ' When this member flag is "0", horei option 2 is locked. This line runs after the
                ' unlock, so it takes precedence within this method.
                If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MemberDic.FrzUtlPbyFlg = "0" Then
                    m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False
                End If

                .txtSongaiyosyo_amn.Text = ""
                '「セキュリティー」の場合
            Else
                .lblSongaiyosyo_amn.Enabled = True
                .txtSongaiyosyo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

            End If

        End With
    End Sub

    ''' <summary>
    ''' 事後条件の場合の欄外使用不可
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetPrintNoCheck()

        Dim maxPrintNo As String
        Dim minPrintNo As String

        With m_form.Ucl420107H02P01V01_Value_05_021
            maxPrintNo = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.SelectedValue)
            minPrintNo = DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_02_021.cmbPrint_no.Text)
        End With

        ' Outside link "2", horei option 2 is enabled exactly when security option 2 is not
        ' checked. In SetPageData this runs after SecurityCheck, so for those links this is the
        ' state left on horei option 2.
        If m_RpsSitenrenkei_kbn <> "2" Then

            If m_form.Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt2.Checked Then
                '事後条件時

                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = False

            Else
                m_form.Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Enabled = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' 依頼者メール使用制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetMailEnable()
        ' With no user link row, the mail controls stay as they are.
        Dim drUsrlin As DataRow
        '利用者別連携マスタ取得
        drUsrlin = T070UsrLinMst.FindByPrimaryKey()
        If Not drUsrlin Is Nothing Then
            ' For each destination mail flag, a master value of "0" locks the radios and label and
            ' forces option 0; any other value unlocks them.
            With Me.m_form.Ucl420107H02P01V01_Value_041
                '局留メール区分
                If DBHelper.GetString(drUsrlin("kyokudome_mail_kbn")) = "0" Then
                    .lblTodoke_kyokudomemail_kbn.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Checked = True
                Else
                    .lblTodoke_kyokudomemail_kbn.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = True
                End If

                '配達メール区分
                If DBHelper.GetString(drUsrlin("haitatsumail_kbn")) = "0" Then
                    .lblTodoke_haitatsumail_kbn.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_haitatsumail_kbn.Enabled = True
                    .rdoTodoke_haitatsumail_kbn0.Enabled = True
                    .rdoTodoke_haitatsumail_kbn1.Enabled = True
                End If

                '再配達メール区分
                If DBHelper.GetString(drUsrlin("saihaitatsumail_kbn")) = "0" Then
                    .lblTodoke_saihaitatsumail_kbn.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                    .rdoTodoke_saihaitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_saihaitatsumail_kbn.Enabled = True
                    .rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                    .rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                End If
            End With

            '依頼者メール
            With Me.m_form.Ucl420107H02P01V01_Value_05_021
                ' The requester delivery mail follows the same "0" lock rule.
                If DBHelper.GetString(drUsrlin("haitatsukanryo_mail_kbn")) = "0" Then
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
    ''' 届け予定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetTodokeGroup()
        ' Does nothing while the group code box is locked, for example on a page shown by
        ' SetPageData.
        Dim TodokeGroup As String
        With m_form.Ucl420107H02P01V01_Value_141
            'テキストボックス使用可否
            If Not .txtTodoke_group_cd.Enabled Then
                Return
            End If
            TodokeGroup = .txtTodoke_group_cd.Text.Trim

            ' A blank group clears its name and enables the destination controls.
            If TodokeGroup = String.Empty Then
                .lblTodoke_group_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
                Return
            End If

            ' A non-blank group locks the destination controls. The group name label is not
            ' refreshed here.
            m_form.Ucl420107H02P01V01_Value_041.SetControls(False)

        End With
    End Sub

    ''' <summary>
    ''' データベース挿入処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function InsertData() As Boolean
        ' Reads the screen into tempData with argFlg 1 and inserts it through the record-based
        ' overload.
        InsertData = False
        'データ取得処理
        GetData(tempData, 1)
        InsertData = InsertData(tempData)
        If Connection.DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            ' With two or more pieces, the method returns the forwarding-table update result
            ' combined with the insert result.
            InsertData = Me.UpdateT070WrkTblFwdDat() And InsertData
        End If

        ' As in UpdateData, a zero count is kept as an empty string.
        yuso_kosu = Connection.DBHelper.GetInt(tempData.Head.yuso_kosu).ToString
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If
        '比較データ生成
        GetData(compareRow, 2)
    End Function

    ''' <summary>
    ''' DB更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function UpdateData() As Boolean
        ' The count on screen is compared as a string with yuso_kosu saved at the last load or
        ' save. For example, a page loaded with "3" and changed to "5" asks for confirmation, and
        ' only OK saves. The save then runs the record update and the merge update.
        UpdateData = False
        'データ取得処理
        GetData(tempData, 1)
        If tempData.Head.yuso_kosu <> yuso_kosu Then
            Dim dr As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If dr = DialogResult.OK Then
                ' A failed record update returns False at once; otherwise the merge update
                ' decides the return value.
                UpdateData = UpdateData(Me.tempData)
                If Not UpdateData Then
                    Return False
                End If
                UpdateData = UpdateT070WrkTblFwdDatForMerge(Me.tempData)
            Else
                Return False
            End If
        Else
            ' With an unchanged count, the update is keyed by the stKeys of the page loaded in
            ' mode "2".
            UpdateData = UpdateData(Me.stKeys.kanri_no, Me.stKeys.meisai_no, Me.stKeys.meisai_eda_no, Me.tempData)
        End If
        '表示内容と保存内容の差異を確認できるよう保存する
        yuso_kosu = Connection.DBHelper.GetInt(tempData.Head.yuso_kosu).ToString
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If
        '比較データ生成
        GetData(compareRow, 2)
    End Function

    ''' <summary>
    ''' 郵便番号から取得したＪＩＳコードをセット
    ''' </summary>
    ''' <param name="jiscd"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setTodokeJisCd(ByVal jiscd As String)
        ' The destination JIS code is kept in compareRow, and GetData copies it into every later
        ' snapshot.
        Me.compareRow.Head.todoke_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' The requester JIS code is kept in compareRow the same way; SetFormData sets it from the zip
    ''' lookup.
    ''' </summary>
    Public Overrides Sub setGoiraiJisCd(ByVal jiscd As String)
        Me.compareRow.Head.goirai_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' 変更有無判定時に比較するJISコードを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getTodokeJisCd() As String
        ' Nothing and empty both come back as an empty string, so callers comparing codes do not
        ' need a null check.
        If String.IsNullOrEmpty(Me.compareRow.Head.todoke_kokyaku_jis) Then
            Return String.Empty
        Else
            Return Me.compareRow.Head.todoke_kokyaku_jis
        End If
    End Function

    Public Function getGoiraiJisCd() As String
        ' Same normalisation for the requester JIS code.
        If String.IsNullOrEmpty(Me.compareRow.Head.goirai_kokyaku_jis) Then
            Return String.Empty
        Else
            Return Me.compareRow.Head.goirai_kokyaku_jis
        End If
    End Function


    ''' <summary>
    ''' 充当後運賃の計算結果をセット
    ''' </summary>
    ''' <param name="result"></param>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResult(ByVal result As Utility.YuPackUnchinResult)

        ' Each fare result is stored as a string in compareRow. GetData copies these strings into
        ' the records that are saved.
        Me.compareRow.Head.unchin_amn = result.Unchin_amn.ToString
        Me.compareRow.Head.fukurounchin_amn = result.fukurounchin_amn.ToString
        Me.compareRow.Head.kihonryokin_amn = result.Kihonryokin_amn.ToString
        Me.compareRow.Head.warimashi_amn = result.Warimashi_amn.ToString
        Me.compareRow.Head.horei_amn = result.horei_amn.ToString
        Me.compareRow.Head.waribiki_amn = result.Waribiki_amn.ToString
        Me.compareRow.Head.yuubinsyokei_amn = result.Yuubinsyokei_amn.ToString
        Me.compareRow.Head.daibiki_hikikae_amn = result.Daibiki_hikikae_amn.ToString
        Me.compareRow.Head.chosei_amn = result.chosei_amn.ToString
        Me.compareRow.Head.sonota_amn = result.Sonota_amn.ToString
        Me.compareRow.Head.unchinshohizei_amn = result.unchinshohizei_amn.ToString
        Me.compareRow.Head.ryosyu_amn = result.Ryosyu_amn.ToString

    End Sub


    ''' <summary>
    ''' 充当後運賃の計算がエラーだった場合の保持データセット
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResultNG()
        ' When the fare calculation fails, every stored amount becomes "0", so later saves carry
        ' zeros instead of old results.
        Me.compareRow.Head.unchin_amn = "0"
        Me.compareRow.Head.fukurounchin_amn = "0"
        Me.compareRow.Head.kihonryokin_amn = "0"
        Me.compareRow.Head.warimashi_amn = "0"
        Me.compareRow.Head.horei_amn = "0"
        Me.compareRow.Head.waribiki_amn = "0"
        Me.compareRow.Head.yuubinsyokei_amn = "0"
        Me.compareRow.Head.daibiki_hikikae_amn = "0"
        Me.compareRow.Head.chosei_amn = "0"
        Me.compareRow.Head.sonota_amn = "0"
        Me.compareRow.Head.unchinshohizei_amn = "0"
        Me.compareRow.Head.ryosyu_amn = "0"

    End Sub

    '指定場所を制御
    Public Sub ShiteibasyoCheck()
        ' Every place-designation label, checkbox and combo is hidden, whatever the loaded values
        ' are.
        With Me.m_form.Ucl420107H02P01V01_Value_081
            .lblShiteibasyo_Flg.Visible = False
            .lblShiteibasyo_kibou1.Visible = False
            .lblShiteibasyo_kibou2.Visible = False
            .lblShiteibasyo_chime.Visible = False
            .chkShiteibasyo_Flg.Visible = False
            .chkShiteibasyo_Flg.Visible = False
            .cmbShiteibasyo_kibou1.Visible = False
            .cmbShiteibasyo_kibou2.Visible = False
            .cmbShiteibasyo_chime.Visible = False
        End With
    End Sub

End Class
