' Loads stored and template shipping records into the Frm420107H02P01V01_4 form, reads the form
' back into a T070DpcPlnTrxHer.T070DpcPlnTrxData record, and switches which inputs are available
' according to the mail type, cash-on-delivery and designated-place choices. SetPageData is the
' main path: it snapshots the screen, asks before discarding edits, reads the page's head and
' detail rows, fills the panels through SetFormData, refreshes tempData through GetTemplateData,
' then reruns the availability checks in a fixed order. compareRow serves two roles. It is the
' baseline for detecting unsaved edits, and it holds the fee results and JIS codes that GetData
' copies into every record it builds. InsertData and UpdateData save tempData and then retake
' compareRow, so the saved state counts as unchanged.
Option Strict On
Option Explicit On

Imports Byd.Connection
' クラス名の変更「Frm→Svc」
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports C1.Win.C1FlexGrid
''' <summary>
''' Every method here works directly on the controls of the form given to the constructor. Shared
''' state such as tempData, yuso_kosu and the m_cvs fields is read and written through Me alongside
''' this class's own fields.
''' </summary>
Public Class Svc420107H02P01V01_4
    Inherits ServiceBase

#Region "インスタンス変数"

    '親フォーム
    Private m_form As Frm420107H02P01V01_4

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Created once in the constructor and used only by SetPageData, which calls CompareRow on it
    ''' to test the current screen snapshot against compareRow.
    ''' </summary>
    Private T070DpcPlnTrxHerEntity As T070DpcPlnTrxHer

    'キー情報
    Protected stKeys As New stKey

    ''' <summary>
    ''' コンストラクタ　
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_4)

        'UIの参照を保持する
        m_form = argForm

        ' The entity must exist before the first SetPageData call with type "2", because that path
        ' calls CompareRow on it before anything else is done.
        T070DpcPlnTrxHerEntity = New T070DpcPlnTrxHer()

    End Sub

#End Region

#Region "画面制御/初期化処理"
    ''' <summary>
    ''' ヘッダー部設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeadData()
        ' Fills only the login user id from Heads and the form's fixed name constant. The
        ' three-argument SetHeadData that SetPageData calls is a separate overload that receives
        ' the page counts.
        With m_form
            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_4.FORM_NM
        End With
    End Sub

    ''' <summary>
    ''' テンプレートの初期
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="argProcessMode"></param>
    ''' <remarks></remarks>
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_4, ByVal argProcessMode As Integer)
        ' Applies the template currently chosen in cmbTemplate. Head and detail tables are both
        ' read with its value, but the form is filled only when the head table has a row, using
        ' mode "1" so that blank honorific codes receive defaults.
        Dim dtTemplateHead As DataTable
        Dim dtTemplateDetail As DataTable

        ' ToString is called on SelectedValue directly, so a template must already be selected in
        ' cmbTemplate before this method runs.
        dtTemplateHead = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString())
        dtTemplateDetail = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString())

        If dtTemplateHead.Rows.Count > 0 Then
            Me.SetFormData(dtTemplateHead, dtTemplateDetail, "1")
        End If

        ' Control states come from the template's settings even when its head table was empty, so
        ' a template with no saved values still configures which inputs are enabled.
        Me.SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))

        '画面クリア
        If argProcessMode = 1 Then
            ' ClearHeadData runs after SetFormData and SetTemplateSetting. Whatever it resets
            ' therefore overrides the template values that were just written.
            Me.ClearHeadData(m_form)
        End If

        ' The login button state is derived from the count and branch number held in tempData's
        ' head. SetFormData does not write tempData, so tempData must already hold the intended
        ' record when this line runs.
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        '受付日付
        m_form.Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")

    End Sub

    ''' <summary>
    ''' ページデータ取得
    ''' </summary>
    ''' <param name="fnc"></param>
    ''' <param name="NowPage"></param>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_4, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' Convenience overload. The form-change flag is discarded, and LoginAndNextFlg is False,
        ' so a type "2" call still shows the unsaved-change prompt.
        Return Me.SetPageData(fnc, NowPage, type, False, False)
    End Function
    ''' <summary>
    ''' Shows page NowPage of this machine's stored records. It returns False when the user cancels
    ''' the discard prompt or no head row exists for the page. It returns True early, with
    ''' changeFormFlag set, when ChangeForm returns True for the row's input_kbn. Otherwise it fills
    ''' the screen, reruns every availability check and returns True. Only type "2" enables the
    ''' prompt and the ChangeForm test.
    ''' </summary>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_4, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, ByVal LoginAndNextFlg As Boolean) As Boolean
        Dim T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData
        Dim dtHead As DataTable
        Dim dtDetail As DataTable
        Dim drHead As DataRow
        Dim template_no As String
        Dim tp_cnt As Integer
        Dim tmpT070GrpPdtMst As T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' 画面の内容が変更されている場合、確認メッセージを表示する。
        Dim answer As DialogResult
        ' A fresh snapshot of the current screen, built with argFlg 2 exactly as compareRow was
        ' built, so the two records can be compared field by field.
        tmpT070GrpPdtMst = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        GetData(tmpT070GrpPdtMst, 2)

        ' The prompt is limited to type "2". LoginAndNextFlg set to True suppresses it altogether,
        ' so the page is replaced without asking.
        If type = "2" And LoginAndNextFlg = False Then
            ' The prompt appears only when the snapshot differs from compareRow. Because fee and
            ' JIS fields are copied from compareRow into the snapshot by GetData, those fields
            ' always match and cannot trigger it.
            If Not T070DpcPlnTrxHerEntity.CompareRow(compareRow, tmpT070GrpPdtMst) Then
                ' The default button is Cancel, so pressing Enter keeps the edited page. Only OK
                ' continues, and the screen contents are then overwritten by the stored page.
                answer = MessageBox.Show(MessageManger.GetMessage("I0742010007"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If answer = DialogResult.Cancel Then
                    Return False
                End If
            End If
        End If

        '' テンプレートデータの取得
        dtHead = EntTemplate.SelectHeadData(Configuration.SystemContext.MachineId, NowPage)
        ' When the page has no stored record, nothing on the screen is touched, compareRow keeps
        ' its old value and the caller receives False.
        If dtHead.Rows.Count <= 0 Then Return False
        ' Only the first row of the head table is used, even if the query returns more than one.
        drHead = dtHead.Rows(0)

        '' 明細データの取得
        dtDetail = EntTemplate.SelectDetailData(DBHelper.GetString(drHead("kanri_no")))

        ''テンプレート番号の取得
        template_no = DBHelper.GetString(drHead("template_no"))

        ' The form-change test is also limited to type "2", so other callers always display the
        ' record on this form whatever its input_kbn is.
        If type = "2" Then
            ' This test runs before anything is written to the form. When ChangeForm returns True,
            ' the current screen, tempData and compareRow are left exactly as they were.
            If Me.ChangeForm(Me.YUBIAN_SYOSEI, DBHelper.GetString(drHead("input_kbn")), m_form, NowPage) = True Then
                changeFormFlag = True
                Return True
            End If
        End If

        '' テンプレートデータの表示格納
        Me.SetFormData(dtHead, dtDetail, "2")

        T070DpcPlnTrxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetTemplateData reads the just-filled controls back into tempData with argFlg 1.
        ' Ucl420107H02P01V01_Value_031 therefore receives a record that mirrors the screen as it
        ' now stands.
        T070DpcPlnTrxData = Me.GetTemplateData()
        ' SetView needs the record rebuilt from the screen, so it must come after SetFormData and
        ' GetTemplateData.
        m_form.Ucl420107H02P01V01_Value_031.SetView(T070DpcPlnTrxData)

        '選択テンプレートをセット
        If template_no <> "" Then
            ' An empty template number selects the first combo entry instead, so the previous
            ' page's template choice does not linger.
            m_form.cmbTemplate.SelectedValue = template_no
        Else
            m_form.cmbTemplate.SelectedIndex = 0
        End If
        ' The settings are looked up with the row's template number, not the combo's value. An
        ' empty number is passed through unchanged.
        Me.SetTemplateSetting(template_no)

        ' The four destination-group inputs are disabled after SetTemplateSetting has run, so
        ' template settings cannot re-enable them on this path. ClearContinuousView is where they
        ' are enabled again.
        With m_form.Ucl420107H02P01V01_Value_141
            .lblTodoke_group_cd.Enabled = False
            .lblTodoke_group_nm.Enabled = False
            .txtTodoke_group_cd.Enabled = False
            .btnTodoke_group_cd.Enabled = False
        End With

        ' The reads of tempData.Head further down, such as the piece count and the member and PC
        ' ids, come after this call.
        Me.SetTempData(dtHead, dtDetail)

        ''テンプレートの件数を取得
        tp_cnt = EntTemplate.SelectDataCnt(Configuration.SystemContext.MachineId)

        'ナビゲーションの設定
        fnc.SetNavigationStatus(tp_cnt, NowPage)

        'ヘッダーに累積情報を表示
        Me.SetHeadData(m_form, tp_cnt, NowPage)

        ' The order of these checks matters. MotochakuCheck reacts to the loaded cash-on-delivery
        ' radio. YubinCheck can then force rdoDaibiki_sbt0 and lock security options for some mail
        ' types. SetMailEnable enables the mail choice from the user setting, and SetPrintNoCheck
        ' may disable it again.
        Me.MotochakuCheck()

        Me.YubinCheck()

        Me.SetMailEnable()

        Me.SetPrintNoCheck()

        ' With a known set product code, SetSetShohin disables and clears the single-product
        ' panel. Its result depends on txtSetshohin_cd, which SetFormData has just filled.
        Me.SetSetShohin()

        '===========================================================セット商品対応.V02.B.Start
        yuso_kosu = tempData.Head.yuso_kosu.Trim()
        ' The whole destination panel is enabled first and CheckKyokudome runs on it afterwards,
        ' so its changes stand over the blanket enable. ShiteibasyoCheck further down can still
        ' lock the hold checkbox.
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)
        m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()
        '===========================================================セット商品対応.V02.B.End
        Dim dtDwlNar1 As DataTable
        ' Looks up a saved template configuration keyed by member, PC, user and YUPACK_KANYI.
        dtDwlNar1 = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        ' Exactly one of BtnTplSet and BtnTplClr ends up enabled: Clr when a configuration row
        ' exists, Set when none does.
        If dtDwlNar1.Rows.Count > 0 Then
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If

        '指定場所に対する制御
        Me.ShiteibasyoCheck()
        '==========================================================TODOKEA2-192 Add.Start
        GetData(compareRow, 2)
        '==========================================================TODOKEA2-192 Add.End
        ' By this point compareRow has been retaken from the settled screen, so the next page
        ' change compares against what the user actually saw.
        Return True

    End Function

    ''' <summary>
    ''' テンプレートデータの表示格納
    ''' </summary>
    ''' <param name="dtHead"></param>
    ''' <param name="dtDetail"></param>
    ''' <remarks></remarks>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)

        ' Writes the first head row and the first detail row into the form's panels. Mode "2"
        ' (page display) also stores the row's key in stKeys and keeps blank honorific and printer
        ' codes as loaded. Mode "1" (template) fills blank honorifics from input_kbn, and with no
        ' printer code it selects the second printer entry when the combo has exactly two items
        ' and is enabled.
        Dim dr As DataRow
        Dim daibiki_shinainshizei_kingaku As Long

        ' Both callers check that dtHead has at least one row before calling, so Rows(0) is
        ' available.
        dr = dtHead.Rows(0)

        If ProcessMode = "2" Then
            ' stKeys is refreshed only in mode "2". After a template load, UpdateData still uses
            ' the key of the last page displayed.
            stKeys.kanri_no = DBHelper.GetString(dr("kanri_no"))
            stKeys.meisai_no = DBHelper.GetString(dr("meisai_no"))
            stKeys.meisai_eda_no = DBHelper.GetString(dr("meisai_eda_no"))
        End If

        ' uketsuke_ymd is taken as an integer and formatted with "####/##/##", which inserts
        ' slashes into an eight-digit number. For example, 12345678 becomes 1234/56/78, and
        ' GetData strips the slashes again.
        With m_form.Ucl420107H02P01V01_Value_01_021
            '受付年月日
            .txtUketsuke_ymd.Text = DBHelper.GetInt(dr("uketsuke_ymd")).ToString("####/##/##")

            '配送指定日
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(dr("haisoyoteidd_ymd"))

            '配送予定時間帯区分
            If DBHelper.GetString(dr("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                ' A time-band code equal to YUPACK_KANYI checks the first radio. Any other value,
                ' including empty, checks the second, which GetData writes back as YUBIAN_KANYI.
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If

            'お客様管理番号
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(dr("okyakusama_kanri_no")).Trim()

            '受注番号
            .txtJyuchu_no.Text = DBHelper.GetString(dr("jyuchu_no"))

            '追跡番号
            .txtTsuiseki_no.Text = DBHelper.GetString(dr("tsuiseki_no"))
        End With
        ' Each listed mail-type code checks its radio. A code outside 1, 2, 3, 5, 6, 7, 8 and 9
        ' leaves the current selection as it was.
        With m_form.Ucl420107H02P01V01_Value_02_031
            '郵便種別
            If DBHelper.GetString(dr("yubin_sbt")) = "1" Then
                .rdoYubin_sbt1.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "2" Then
                .rdoYubin_sbt1.Checked = True
                .rdoYubin_sbt2.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "3" Then
                .rdoYubin_sbt3.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "5" Then
                .rdoYubin_sbt5.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "6" Then
                .rdoYubin_sbt6.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "7" Then
                .rdoYubin_sbt7.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "8" Then
                .rdoYubin_sbt8.Checked = True
            End If
            If DBHelper.GetString(dr("yubin_sbt")) = "9" Then
                .rdoYubin_sbt9.Checked = True
            End If
            '代引き種類
            If DBHelper.GetString(dr("daibiki_sbt")) = "0" Then
                ' Only "0" means no cash-on-delivery. Any other string, empty included, checks
                ' rdoDaibiki_sbt1.
                .rdoDaibiki_sbt0.Checked = True
            Else
                .rdoDaibiki_sbt1.Checked = True
            End If

            'カキトメセキュリティ種別
            If DBHelper.GetString(dr("kakitome_security_sbt")) = "0" Then
                ' Security codes outside 0 to 3 leave the previous radio checked. The record-based
                ' overload instead falls back to rdoKakitome_security_sbt0.
                .rdoKakitome_security_sbt0.Checked = True
            End If
            If DBHelper.GetString(dr("kakitome_security_sbt")) = "1" Then
                .rdoKakitome_security_sbt1.Checked = True
            End If
            If DBHelper.GetString(dr("kakitome_security_sbt")) = "2" Then
                .rdoKakitome_security_sbt2.Checked = True
            End If
            If DBHelper.GetString(dr("kakitome_security_sbt")) = "3" Then
                .rdoKakitome_security_sbt3.Checked = True
            End If
            '↓2012-01-06
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(dr("songaiyosyo_amn"))
        End With

        ' Besides the two text boxes, the panel's decimal properties are set. GetData later reads
        ' four of them back as text, so they must stay in step with the loaded row.
        With m_form.Ucl420107H02P01V01_Value_031
            '代引　品代　金額、代引　品代　消費税　金額
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(dr("daibiki_shinadai_kingaku"))
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(dr("daibiki_shinashohizei_kingaku"))

            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(dr("daibiki_shinadai_kingaku"))

            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(dr("daibiki_shinakazei_kingaku"))
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(dr("daibiki_shinainshizei_kingaku"))
            ' The labels use "#,##0", so a value of 1234 shows as 1,234, and a fraction is rounded
            ' away for display only.
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(dr("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(dr("daibiki_shinasokin_kingaku"))
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(dr("daibiki_shinasokin_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(dr("daibiki_shinasokin_amn"))
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(dr("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        With m_form.Ucl420107H02P01V01_Value_141
            '届け先グループコード
            .txtTodoke_group_cd.Text = DBHelper.GetString(dr("todoke_group_cd"))
            ' The group name is looked up from T070GrpDlivryPlcMst with the code just written; it
            ' is not taken from the row.
            .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
        End With
        With m_form.Ucl420107H02P01V01_Value_041
            ' 届先　郵便番号
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(dr("todoke_kokyaku_zip"))

            Dim dtZipCode As DataTable

            ' The sort-number lookup uses the control's Value rather than its Text. Its result
            ' fills the barcode label, the delivery office name and the two hidden properties that
            ' GetData saves.
            dtZipCode = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())
            '郵便番号マスタからデータが見つかった場合
            If dtZipCode.Rows.Count > 0 Then

                '仕分け番号(BC) = PostNumS3
                .lblShiwake_no_barcode.Text = dtZipCode.Rows(0).Item("SrtNumTmnNum").ToString() + "-" + dtZipCode.Rows(0).Item("SrtNumDlvStoNum").ToString() + "-" + dtZipCode.Rows(0).Item("SrtNumDlvStoSrt").ToString()

                '配達店名 = DeliveryOffice
                .lblHaitatsuten_nm.Text = dtZipCode.Rows(0).Item("OfficeName").ToString()

                ' The stored sort number joins the three parts without separators, while the label
                ' above joins them with hyphens. Parts 12, 34 and 56 therefore give "123456" here
                ' and "12-34-56" on screen.
                .shiwake_no = dtZipCode.Rows(0).Item("SrtNumTmnNum").ToString() + dtZipCode.Rows(0).Item("SrtNumDlvStoNum").ToString() + dtZipCode.Rows(0).Item("SrtNumDlvStoSrt").ToString()

                '配達店コード = DlvOBsCod 
                .haiten_cd = dtZipCode.Rows(0).Item("DlvOBsCod").ToString()

            Else
                'クリアする
                .lblShiwake_no_barcode.Text = String.Empty
                ' Clearing shiwake_no and haiten_cd as well stops an unknown zip from carrying the
                ' previous record's values into GetData.
                .lblHaitatsuten_nm.Text = String.Empty
                '==========================================================TODOKEA2-155　(No.23）.Add.Start
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
                '==========================================================TODOKEA2-155　(No.23）.Add.End
            End If
            ' 届先お客様住所１
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(dr("todoke_kokyaku_adr1"))
            ' 届先お客様住所２
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(dr("todoke_kokyaku_adr2"))
            ' 届先お客様住所３
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(dr("todoke_kokyaku_adr3"))
            ' 届先お客様名称１
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(dr("todoke_kokyaku1_nm"))
            ' 届先お客様名称２
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(dr("todoke_kokyaku2_nm"))
            ' 届先　敬称区分
            If ProcessMode = "1" Then
                ' In template mode, a blank destination honorific becomes "0" when input_kbn is
                ' "B" and empty otherwise. A non-blank code is used as stored.
                If DBHelper.GetString(dr("todoke_keisho_kbn")).Trim = "" Then
                    If DBHelper.GetString(dr("input_kbn")).Trim = "B" Then
                        .cmbTodoke_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbTodoke_keisho_kbn.SelectedValue = ""
                    End If
                Else
                    ' A non-blank code is assigned as it stands. If the combo has no matching
                    ' value, the selection follows the combo's own handling of unknown values.
                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dr("todoke_keisho_kbn"))
                End If
            Else
                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(dr("todoke_keisho_kbn"))
            End If
            ' 届先お客様キー項目
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(dr("todoke_kokyaku_key_cd"))
            ' 届先お客様電話番号
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(dr("todoke_kokyaku_tel"))
            ' 届先お客様ＥメールＩＤ
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(dr("todoke_mail1_adr"))
            ' 届先　局留め　区分
            If DBHelper.GetString(dr("todoke_kyokudome_kbn")) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If
            'クラス変数に局留め詳細をセット
            'todoke_kyokudome_shiten_nm
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(dr("todoke_kyokudome_shiten_nm"))
            'todoke_kyokudome_adr, todoke_kyokudome_zip
            .todoke_kyokudome_adr = DBHelper.GetString(dr("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(dr("todoke_kyokudome_zip"))

            Dim strkyokudome_adr As String
            strkyokudome_adr = DBHelper.GetString(dr("todoke_kyokudome_adr"))

            '届先は局留めの場合
            If Not String.IsNullOrEmpty(strkyokudome_adr) Then
                ' A non-empty hold address is shown in parentheses, so abc becomes "(abc)". An
                ' empty or missing one clears the label.
                .lblTodoke_kyokudome.Text = String.Format("({0})", strkyokudome_adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If
        End With

        ' The pickup block mirrors the destination block, but the JIS code found for its zip goes
        ' into compareRow rather than a panel property.
        With m_form.Ucl420107H02P01V01_Value_05_031
            '集配　利用　同一　区分
            If DBHelper.GetString(dr("goirai_riyo_doitsu_kbn")) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            '集配　郵便番号
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(dr("goirai_kokyaku_zip"))
            '集配　お客様住所１
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(dr("goirai_kokyaku_adr1"))
            '集配　お客様住所２
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(dr("goirai_kokyaku_adr2"))
            '集配　お客様住所３
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(dr("goirai_kokyaku_adr3"))
            '集配　お客様名称１
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(dr("goirai_kokyaku1_nm"))
            '集配　お客様名称２
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(dr("goirai_kokyaku2_nm"))

            Dim strZip As String
            Dim dtZipData As DataTable

            ' Hyphens and underscores are removed from the Value before the lookup, so an entry
            ' like 123-4567 is searched as 1234567. The destination lookup above passes Value
            ' without this cleanup.
            strZip = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            dtZipData = T021SortNo.FindByPrimaryKey(strZip)
            ' setGoiraiJisCd stores the code in compareRow, and GetData copies it from there into
            ' every record it builds. A zip not found stores an empty string.
            If dtZipData.Rows.Count > 0 Then
                '集配JISコードをセット
                Me.setGoiraiJisCd(dtZipData.Rows(0)("JISCD").ToString())
            Else
                '集配JISコードをクリアする
                Me.setGoiraiJisCd(String.Empty)
            End If

            '集配　お客様敬称区分
            If ProcessMode = "1" Then
                ' Same defaulting rule as the destination honorific: blank becomes "0" for
                ' input_kbn "B" in template mode, and blank otherwise.
                If DBHelper.GetString(dr("goirai_keisho_kbn")).Trim = "" Then
                    If DBHelper.GetString(dr("input_kbn")).Trim = "B" Then
                        .cmbGoirai_keisho_kbn.SelectedValue = "0"
                    Else
                        .cmbGoirai_keisho_kbn.SelectedValue = ""
                    End If
                Else
                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dr("goirai_keisho_kbn"))
                End If
            Else
                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(dr("goirai_keisho_kbn"))
            End If
            '集配　お客様キー項目
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(dr("goirai_kokyaku_key_cd"))
            '集配　お客様電話番号
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(dr("goirai_kokyaku_tel"))
            '集配　お客様ＥメールＩＤ
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(dr("goirai_mail1_adr"))
            '集配　お客様メール区分
            If DBHelper.GetString(dr("goirai_todokemail_kbn")) = "0" Then
                ' Only "0" checks option 0. Any other value, empty included, checks option 1, and
                ' SetMailEnable or SetPrintNoCheck may later override it.
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_061
            '記事１
            .txtKiji1_nm.Text = DBHelper.GetString(dr("kiji1_nm"))
            '記事２
            .txtKiji2_nm.Text = DBHelper.GetString(dr("kiji2_nm"))
        End With

        With m_form.Ucl420107H02P01V01_Value_151
            '商品セット商品コード
            .txtSetshohin_cd.Text = DBHelper.GetString(dr("setshohin_cd"))
            .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
            '商品セット区分
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(dr("setshohin_kbn"))
        End With

        ' Only the first detail row feeds the single-product properties, and later rows are
        ' ignored. With no detail rows, the properties keep whatever values they already held.
        With m_form.Ucl420107H02P01V01_Value_07_031
            '明細の先頭行を設定する
            If dtDetail.Rows.Count > 0 Then
                .shohin_cd = DBHelper.GetString(dtDetail.Rows(0)("shohin_cd"))
                .shohin_nm = DBHelper.GetString(dtDetail.Rows(0)("shohin_nm"))
                .shohin_suryo = DBHelper.GetString(dtDetail.Rows(0)("shohin_suryo"))
                .shohin_jyuryo = DBHelper.GetString(dtDetail.Rows(0)("shohin_jyuryo"))
                .shohin_tanka = DBHelper.GetString(dtDetail.Rows(0)("shohin_tanka"))
                .shohin_kingaku = DBHelper.GetString(dtDetail.Rows(0)("shohin_kingaku"))
                .txtShohin_nm.Text = DBHelper.GetString(dtDetail.Rows(0)("shohin_nm"))

                ' 2011/12/14突合No.1390（社内テスト）商品名表示不具合対応 ADD START
                .tax_rate_kbn = DBHelper.GetString(dtDetail.Rows(0)("tax_rate_kbn")).Trim()
                ' 2011/12/14突合No.1390（社内テスト）商品名表示不具合対応 ADD END
                .shohin_biko01 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko01"))
                .shohin_biko02 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko02"))
                .shohin_biko03 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko03"))
                .shohin_biko04 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko04"))
                .shohin_biko05 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko05"))
                .shohin_biko06 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko06"))
                .shohin_biko07 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko07"))
                .shohin_biko08 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko08"))
                .shohin_biko09 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko09"))
                .shohin_biko10 = DBHelper.GetString(dtDetail.Rows(0)("shohin_biko10"))
            End If
            '商品重量　数量
            .txtShohin_jyuryo_amn.Text = DBHelper.GetString(dr("shohin_jyuryo_amn"))
            '厚さ　区分
            .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(dr("size_kbn"))

            ' field_yobi03 "1" checks the non-standard size box. YuuMailKikakugaiFlag on the form
            ' becomes "1" only when mail type radio 1 is also checked, which relies on the
            ' mail-type block above having run first.
            If DBHelper.GetString(dr("field_yobi03")) = "1" Then
                .chkTeikeigaiKikakugai_Flg.Checked = True
                If m_form.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt1.Checked Then
                    m_form.YuuMailKikakugaiFlag = "1"
                Else
                    m_form.YuuMailKikakugaiFlag = "0"
                End If
            Else
                .chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.YuuMailKikakugaiFlag = "0"
            End If

            '2012-2-9
            .txtOrder_ymd.Text = DBHelper.GetString(dr("field_yobi07"))

        End With

        With m_form.Ucl420107H02P01V01_Value_08_021
            '配達指定　種別
            If DBHelper.GetString(dr("haitatsushitei_sbt")) = "1" Then
                ' Code "1" checks the delivery-designation box. Any other code leaves it unchecked
                ' and is offered to CmbAddService as its selected value.
                .chkHaitatsushitei_sbt.Checked = True
            Else
                .chkHaitatsushitei_sbt.Checked = False
                .CmbAddService.SelectedValue = DBHelper.GetString(dr("haitatsushitei_sbt"))
            End If
            '配達指定　日
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(dr("haitatsushitei_ymd"))
            '配達指定　帯区分
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(dr("haitatsushitei_zon_kbn"))
            'For Treatment Step2.7 Added 2014/12.16----------------------------------Start
            m_cvs_hanbetsu_cd = "0"
            ' The m_cvs fields are reset before each load, so a designated-place code from the
            ' previous record cannot reach GetData, which writes these fields when the checkbox is
            ' off.
            m_cvs_gyosya_cd = ""
            m_cvs_cvs_cd = ""
            m_cvs_tenpo_cd = ""
            'For Treatment Step2.7 Added 2014/12.16----------------------------------End
            ' コンビニ店舗区分別コード
            If DBHelper.GetString(dr("cvs_hanbetsu_cd")) = "6" Then
                ' Code "6" restores the convenience-store selection on screen, and "0" clears it.
                ' Any other code is not shown but kept in the m_cvs fields, so GetData writes it
                ' back unchanged.
                .chkShiteibasyo_Flg.Checked = True
                ' コンビニ業者コード
                .cmbShiteibasyo_kibou1.SelectedValue = DBHelper.GetString(dr("cvs_gyosya_cd"))
                ' コンビニコード
                .cmbShiteibasyo_kibou2.SelectedValue = DBHelper.GetString(dr("cvs_cvs_cd"))
                ' チェックポイントコード
                .cmbShiteibasyo_chime.SelectedValue = DBHelper.GetString(dr("cvs_tenpo_cd"))

            ElseIf DBHelper.GetString(dr("cvs_hanbetsu_cd")) = "0" Then
                .chkShiteibasyo_Flg.Checked = False
                ' コンビニ業者コード
                .cmbShiteibasyo_kibou1.SelectedValue = ""
                ' コンビニコード
                .cmbShiteibasyo_kibou2.SelectedValue = ""
                ' チェックポイントコード
                .cmbShiteibasyo_chime.SelectedValue = ""
            Else
                ' Codes other than 0 and 6 leave the box unchecked. The saved values survive only
                ' in the m_cvs fields, so a later SetFormData call replaces them.
                .chkShiteibasyo_Flg.Checked = False
                'For Treatment Step2.7 Added 2014/12.16----------------------------------Start
                m_cvs_hanbetsu_cd = DBHelper.GetString(dr("cvs_hanbetsu_cd"))
                m_cvs_gyosya_cd = DBHelper.GetString(dr("cvs_gyosya_cd"))
                m_cvs_cvs_cd = DBHelper.GetString(dr("cvs_cvs_cd"))
                m_cvs_tenpo_cd = DBHelper.GetString(dr("cvs_tenpo_cd"))
                'For Treatment Step2.7 Added 2014/12.16----------------------------------End
            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_161
            'フリー備考１
            .txtFree_biko01.Text = DBHelper.GetString(dr("free_biko01"))
            'フリー備考２
            .txtFree_biko02.Text = DBHelper.GetString(dr("free_biko02"))
            'フリー備考３
            .txtFree_biko03.Text = DBHelper.GetString(dr("free_biko03"))
            'フリー備考４
            .txtFree_biko04.Text = DBHelper.GetString(dr("free_biko04"))
            'フリー備考５
            .txtFree_biko05.Text = DBHelper.GetString(dr("free_biko05"))
            'フリー備考６
            .txtFree_biko06.Text = DBHelper.GetString(dr("free_biko06"))
            'フリー備考７
            .txtFree_biko07.Text = DBHelper.GetString(dr("free_biko07"))
            'フリー備考８
            .txtFree_biko08.Text = DBHelper.GetString(dr("free_biko08"))
            'フリー備考９
            .txtFree_biko09.Text = DBHelper.GetString(dr("free_biko09"))
            'フリー備考１０
            .txtFree_biko10.Text = DBHelper.GetString(dr("free_biko10"))
        End With

        ' Fee values are read from the row and only three totals are displayed: base fee, special
        ' fees and the receipt total.
        With m_form.Ucl420107H02P01V01_Value_09_011
            '運賃
            daibiki_shinainshizei_kingaku = DBHelper.GetLong(dr("unchin_amn"))
            '運賃　基本料金
            Dim unchin_kihonryokin As Long = DBHelper.GetLong(dr("kihonryokin_amn"))
            '運賃　割増　金額
            Dim unchin_warimashi_amn As Long = DBHelper.GetLong(dr("warimashi_amn"))
            '運賃　速達指定額
            Dim re_unchin_sonota_amn As Long = DBHelper.GetLong(dr("sokutatsushitei_amn"))
            '運賃　割引額
            Dim unchin_waribiki_amn As Long = DBHelper.GetLong(dr("waribiki_amn"))
            '運賃　郵便書留差出額
            Dim unchin_yuubinsyokei_amn As Long = DBHelper.GetLong(dr("yuubinsyokei_amn"))
            '運賃　カキトメ料金
            Dim unchin_kakitome_amn As Long = DBHelper.GetLong(dr("kakitome_amn"))
            '運賃　代引　引換額
            Dim unchin_sonota_amn As Long = DBHelper.GetLong(dr("daibiki_hikikae_amn"))
            '運賃　その他
            Dim unchin_sonota_amn_daibiki As Long = DBHelper.GetLong(dr("sonota_amn"))

            '運賃　領収書
            Dim unchin_ryosyu_amn As Long = DBHelper.GetLong(dr("ryosyu_amn"))

            Dim ryokin_unchin As Long = unchin_kihonryokin
            ' Special fees are surcharge plus registered fee plus cash-on-delivery exchange amount
            ' minus discount. For example, 100 + 300 + 200 - 50 = 550.
            Dim tokushu_ryokin As Long = unchin_warimashi_amn + unchin_kakitome_amn + unchin_sonota_amn - unchin_waribiki_amn
            ' The displayed total is taken directly from the stored receipt amount; it is not
            ' recomputed from the parts above.
            Dim unchin_total As Long = unchin_ryosyu_amn

            ' "#,##0" adds thousands separators. A negative special fee, for example when the
            ' discount exceeds the others, shows with a leading minus sign.
            .ryokin_unchin_amt.Text = ryokin_unchin.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total.ToString("#,##0")

        End With

        With m_form.Ucl420107H02P01V01_Value_02_031
            '送り状プリンタ番号
            If DBHelper.GetString(dr("print_no")).Trim.Equals(String.Empty) Then
                ' With a blank printer code in page mode, the blank value is assigned, so the
                ' combo shows no printer as stored.
                If ProcessMode = "2" Then
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(dr("print_no")).Trim
                Else
                    ' In template mode a blank printer code selects the second entry, but only
                    ' when nothing is selected yet, the combo holds exactly two items and it is
                    ' enabled. "And" evaluates all three conditions every time.
                    If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled Then
                        .cmbPrint_no.SelectedIndex = 1
                    End If
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(dr("print_no")).Trim
            End If
        End With
        '↓2012-01-24 送信予定時刻用
        Dim dtfrom As Date = DateTime.Now
        ' dtfrom starts at the current time and errmsg starts empty before calculateSoutatsuDate
        ' is called.
        Dim errmsg As String = String.Empty
        If calculateSoutatsuDate(dtHead, dtfrom, errmsg) Then
            ' Only when calculateSoutatsuDate returns True is the label written, as dtfrom in
            ' yyyy/MM/dd followed by a space and errmsg. On False, LabelEx2 keeps its previous
            ' text.
            m_form.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", dtfrom, errmsg)
        End If

    End Sub

    ''' <summary>
    ''' Fills the same panels from an in-memory record instead of data rows. Compared with the
    ''' row-based overload, an empty receipt date becomes today, unknown security codes fall back to
    ''' option 0, honorifics are copied without defaults, and all detail lines are staged before the
    ''' first is used. The m_cvs fields, stKeys and YuuMailKikakugaiFlag are not touched.
    ''' </summary>
    Public Sub SetFormData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        Dim daibiki_shinainshizei_kingaku As Long

        With m_form.Ucl420107H02P01V01_Value_01_021
            '受付年月日
            If DBHelper.GetString(argData.Head.uketsuke_ymd) = String.Empty Then
                ' An empty receipt date shows today's date in yyyy/MM/dd, so a fresh record gets a
                ' usable default.
                .txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")
            Else
                .txtUketsuke_ymd.Text = DBHelper.GetInt(argData.Head.uketsuke_ymd).ToString("####/##/##")
            End If

            '配送指定日
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(argData.Head.haisoyoteidd_ymd)

            '配送予定時間帯区分
            If DBHelper.GetString(argData.Head.haisoyoteitime_kbn) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If

            'お客様管理番号
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(argData.Head.okyakusama_kanri_no).Trim

            '受注番号
            .txtJyuchu_no.Text = DBHelper.GetString(argData.Head.jyuchu_no)

            '追跡番号
            .txtTsuiseki_no.Text = DBHelper.GetString(argData.Head.tsuiseki_no)
        End With
        With m_form.Ucl420107H02P01V01_Value_02_031
            '郵便種別
            If DBHelper.GetString(argData.Head.yubin_sbt) = "1" Then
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

            '代引き種類
            If DBHelper.GetString(argData.Head.daibiki_sbt) = "0" OrElse argData.Head.daibiki_sbt Is Nothing Then
                ' Reached for "0" and also when daibiki_sbt is Nothing, so a record without this
                ' value shows as no cash-on-delivery.
                .rdoDaibiki_sbt0.Checked = True
            Else
                .rdoDaibiki_sbt1.Checked = True
            End If

            'カキトメセキュリティ種別
            If DBHelper.GetString(argData.Head.kakitome_security_sbt) = "1" Then
                .rdoKakitome_security_sbt1.Checked = True
            ElseIf DBHelper.GetString(argData.Head.kakitome_security_sbt) = "2" Then
                .rdoKakitome_security_sbt2.Checked = True
            ElseIf DBHelper.GetString(argData.Head.kakitome_security_sbt) = "3" Then
                .rdoKakitome_security_sbt3.Checked = True
            Else
                ' Any security code other than 1, 2 or 3, empty included, lands on option 0, so
                ' some radio is always checked here.
                .rdoKakitome_security_sbt0.Checked = True
            End If

            '↓2012-01-06
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(argData.Head.songaiyosyo_amn)

        End With

        With m_form.Ucl420107H02P01V01_Value_031
            '代引　品代　金額、代引　品代　消費税　金額
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinadai_kingaku)
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(argData.Head.daibiki_shinashohizei_kingaku)

            .deDaibiki_shinadai_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinadai_kingaku)

            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinakazei_kingaku)
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku)
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinainshizei_kingaku).ToString("#,##0")
            '代引　品代　送料　金額
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku)
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_kingaku).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn)
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(argData.Head.daibiki_shinasokin_amn).ToString("#,##0")

        End With
        With m_form.Ucl420107H02P01V01_Value_141
            '届け先グループコード
            .txtTodoke_group_cd.Text = DBHelper.GetString(argData.Head.todoke_group_cd)
            ' As in the row-based overload, the group name comes from the master, using the code
            ' just written.
            .lblTodoke_group_nm.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
        End With
        With m_form.Ucl420107H02P01V01_Value_041
            ' 届先　郵便番号
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_zip)

            Dim dtZipCode As DataTable

            ' Same sort-number lookup as the row-based overload, so the hidden sort number and
            ' office code are rebuilt from the zip rather than taken from argData.
            dtZipCode = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString())

            '郵便番号マスタからデータが見つかった場合
            If dtZipCode.Rows.Count > 0 Then

                '仕分け番号(BC) = PostNumS3
                .lblShiwake_no_barcode.Text = dtZipCode.Rows(0).Item("SrtNumTmnNum").ToString() + "-" + dtZipCode.Rows(0).Item("SrtNumDlvStoNum").ToString() + "-" + dtZipCode.Rows(0).Item("SrtNumDlvStoSrt").ToString()

                '配達店名 = DeliveryOffice
                .lblHaitatsuten_nm.Text = dtZipCode.Rows(0).Item("OfficeName").ToString()

                .shiwake_no = dtZipCode.Rows(0).Item("SrtNumTmnNum").ToString() + dtZipCode.Rows(0).Item("SrtNumDlvStoNum").ToString() + dtZipCode.Rows(0).Item("SrtNumDlvStoSrt").ToString()

                '配達店コード = DlvOBsCod 
                .haiten_cd = dtZipCode.Rows(0).Item("DlvOBsCod").ToString()

            Else
                'クリアする
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty
                '==========================================================TODOKEA2-155　(No.23）.Add.Start
                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
                '==========================================================TODOKEA2-155　(No.23）.Add.End
            End If

            ' 届先お客様住所１
            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr1)
            ' 届先お客様住所２
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr2)
            ' 届先お客様住所３
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_adr3)
            ' 届先お客様名称１
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku1_nm)
            ' 届先お客様名称２
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.todoke_kokyaku2_nm)
            ' 届先　敬称区分
            .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.todoke_keisho_kbn)
            ' 届先お客様キー項目
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_key_cd)
            ' 届先お客様電話番号
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(argData.Head.todoke_kokyaku_tel)
            ' 届先お客様ＥメールＩＤ
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(argData.Head.todoke_mail1_adr)
            ' 届先　局留め　区分
            If DBHelper.GetString(argData.Head.todoke_kyokudome_kbn) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True

            Else
                .chkTodoke_kyokudome_kbn.Checked = False

            End If
            'クラス変数に局留め詳細をセット
            'todoke_kyokudome_shiten_nm
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(argData.Head.todoke_kyokudome_shiten_nm)
            'todoke_kyokudome_adr, todoke_kyokudome_zip
            .todoke_kyokudome_adr = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)
            .todoke_kyokudome_zip = DBHelper.GetString(argData.Head.todoke_kyokudome_zip)

            Dim strkyokudome_adr As String
            strkyokudome_adr = DBHelper.GetString(argData.Head.todoke_kyokudome_adr)

            '届先は局留めの場合
            If Not String.IsNullOrEmpty(strkyokudome_adr) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", strkyokudome_adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If
        End With

        With m_form.Ucl420107H02P01V01_Value_05_031
            '集配　利用　同一　区分
            If DBHelper.GetString(argData.Head.goirai_riyo_doitsu_kbn) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            '集配　郵便番号
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_zip)
            '集配　お客様住所１
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr1)
            '集配　お客様住所２
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr2)
            '集配　お客様住所３
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_adr3)
            '集配　お客様名称１
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku1_nm)
            '集配　お客様名称２
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(argData.Head.goirai_kokyaku2_nm)
            '集配　お客様敬称区分
            .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(argData.Head.goirai_keisho_kbn)
            '集配　お客様キー項目
            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_key_cd)
            '集配　お客様電話番号
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(argData.Head.goirai_kokyaku_tel)
            '集配　お客様ＥメールＩＤ
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(argData.Head.goirai_mail1_adr)
            '集配　お客様メール区分
            If DBHelper.GetString(argData.Head.goirai_todokemail_kbn) = "0" Then
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If

            Dim strZip As String
            Dim dtZipData As DataTable

            ' The pickup zip is cleaned of hyphens and underscores before the lookup, and the JIS
            ' code found goes into compareRow through setGoiraiJisCd.
            strZip = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            dtZipData = T021SortNo.FindByPrimaryKey(strZip)
            If dtZipData.Rows.Count > 0 Then
                '集配JISコードをセット
                Me.setGoiraiJisCd(dtZipData.Rows(0)("JISCD").ToString())
            Else
                '集配JISコードをクリアする
                Me.setGoiraiJisCd(String.Empty)
            End If

        End With


        With m_form.Ucl420107H02P01V01_Value_061
            '記事１
            .txtKiji1_nm.Text = DBHelper.GetString(argData.Head.kiji1_nm)
            '記事２
            .txtKiji2_nm.Text = DBHelper.GetString(argData.Head.kiji2_nm)
        End With


        With m_form.Ucl420107H02P01V01_Value_151
            '商品セット商品コード
            .txtSetshohin_cd.Text = DBHelper.GetString(argData.Head.setshohin_cd)
            .lblSetshohin_nm.Text = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
            '商品セット区分
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(argData.Head.setshohin_kbn)
        End With

        ' Unlike the row-based overload, remarks and tax rate are staged into the table but not
        ' copied to the panel's product properties.
        With m_form.Ucl420107H02P01V01_Value_07_031
            '明細行に対して行う繰り返し処理を記述する
            Dim dtDetailData As DataTable
            Dim drNewRow As DataRow
            ' Rows are built in an empty table obtained from EntTemplate.SelectDetailDataTable, so
            ' they have that table's columns. Only row 0 is then used.
            dtDetailData = EntTemplate.SelectDetailDataTable()
            ' Nothing or an empty Detail list adds no rows, and the product properties then keep
            ' their previous values.
            If Not argData.Detail Is Nothing AndAlso argData.Detail.Count > 0 Then
                Dim work As T070DpcPlnTrxBDw
                For Each work In argData.Detail
                    drNewRow = dtDetailData.NewRow()
                    ' Each staged row starts unselected, with "0" in the Sel column.
                    drNewRow("Sel") = "0"
                    drNewRow("syuyaku_kanri_no") = work.m_Detail.syuyaku_kanri_no
                    drNewRow("shohin_cd") = work.m_Detail.shohin_cd
                    drNewRow("shohin_nm") = work.m_Detail.shohin_nm
                    drNewRow("shohin_suryo") = DBHelper.GetDecimal(work.m_Detail.shohin_suryo)
                    drNewRow("shohin_jyuryo") = DBHelper.GetDecimal(work.m_Detail.shohin_jyuryo)
                    drNewRow("shohin_tanka") = DBHelper.GetDecimal(work.m_Detail.shohin_tanka)
                    drNewRow("tax_rate_kbn") = DBHelper.GetString(work.m_Detail.tax_rate_kbn).Trim()
                    drNewRow("shohin_kingaku") = DBHelper.GetDecimal(work.m_Detail.shohin_kingaku)
                    drNewRow("shohin_biko01") = DBHelper.GetDecimal(work.m_Detail.shohin_biko01)
                    drNewRow("shohin_biko02") = DBHelper.GetDecimal(work.m_Detail.shohin_biko02)
                    drNewRow("shohin_biko03") = DBHelper.GetDecimal(work.m_Detail.shohin_biko03)
                    drNewRow("shohin_biko04") = DBHelper.GetDecimal(work.m_Detail.shohin_biko04)
                    drNewRow("shohin_biko05") = DBHelper.GetDecimal(work.m_Detail.shohin_biko05)
                    drNewRow("shohin_biko06") = DBHelper.GetDecimal(work.m_Detail.shohin_biko06)
                    drNewRow("shohin_biko07") = DBHelper.GetDecimal(work.m_Detail.shohin_biko07)
                    drNewRow("shohin_biko08") = DBHelper.GetDecimal(work.m_Detail.shohin_biko08)
                    drNewRow("shohin_biko09") = DBHelper.GetDecimal(work.m_Detail.shohin_biko09)
                    drNewRow("shohin_biko10") = DBHelper.GetDecimal(work.m_Detail.shohin_biko10)
                    drNewRow("torikomi_syori_kbn") = work.m_Detail.torikomi_syori_kbn
                    ' Rows are added in the order of argData.Detail, so the first detail line
                    ' becomes row 0 and drives the panel below.
                    dtDetailData.Rows.Add(drNewRow)
                Next
            End If
            If dtDetailData.Rows.Count > 0 Then
                .shohin_cd = DBHelper.GetString(dtDetailData.Rows(0)("shohin_cd"))
                .shohin_nm = DBHelper.GetString(dtDetailData.Rows(0)("shohin_nm"))
                .shohin_suryo = DBHelper.GetString(dtDetailData.Rows(0)("shohin_suryo"))
                .shohin_jyuryo = DBHelper.GetString(dtDetailData.Rows(0)("shohin_jyuryo"))
                .shohin_tanka = DBHelper.GetString(dtDetailData.Rows(0)("shohin_tanka"))
                .shohin_kingaku = DBHelper.GetString(dtDetailData.Rows(0)("shohin_kingaku"))
                .txtShohin_nm.Text = DBHelper.GetString(dtDetailData.Rows(0)("shohin_nm"))
            End If
            '商品重量　数量

            .txtShohin_jyuryo_amn.Text = DBHelper.GetString(argData.Head.shohin_jyuryo_amn)
            '定形外規格外
            If DBHelper.GetString(argData.Head.field_yobi03) = "1" Then
                ' Only the checkbox is set here. YuuMailKikakugaiFlag is not updated, unlike in
                ' the row-based overload.
                .chkTeikeigaiKikakugai_Flg.Checked = True
            Else
                .chkTeikeigaiKikakugai_Flg.Checked = False
            End If
            '厚さ　区分
            .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(argData.Head.size_kbn)
            '2012-2-9
            .txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07)
        End With

        With m_form.Ucl420107H02P01V01_Value_08_021

            '配達指定　種別
            If DBHelper.GetString(argData.Head.haitatsushitei_sbt) = "1" Then
                .chkHaitatsushitei_sbt.Checked = True
            Else
                .chkHaitatsushitei_sbt.Checked = False
                ' As in the row-based overload, any code other than "1" is offered to
                ' CmbAddService. The designated-place controls are not set by this overload.
                .CmbAddService.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_sbt)
            End If

            '配達指定　日
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(argData.Head.haitatsushitei_ymd)

            '配達指定　帯区分
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(argData.Head.haitatsushitei_zon_kbn)

        End With

        With m_form.Ucl420107H02P01V01_Value_161
            'フリー備考１
            .txtFree_biko01.Text = DBHelper.GetString(argData.Head.free_biko01)
            'フリー備考２
            .txtFree_biko02.Text = DBHelper.GetString(argData.Head.free_biko02)
            'フリー備考３
            .txtFree_biko03.Text = DBHelper.GetString(argData.Head.free_biko03)
            'フリー備考４
            .txtFree_biko04.Text = DBHelper.GetString(argData.Head.free_biko04)
            'フリー備考５
            .txtFree_biko05.Text = DBHelper.GetString(argData.Head.free_biko05)
            'フリー備考６
            .txtFree_biko06.Text = DBHelper.GetString(argData.Head.free_biko06)
            'フリー備考７
            .txtFree_biko07.Text = DBHelper.GetString(argData.Head.free_biko07)
            'フリー備考８
            .txtFree_biko08.Text = DBHelper.GetString(argData.Head.free_biko08)
            'フリー備考９
            .txtFree_biko09.Text = DBHelper.GetString(argData.Head.free_biko09)
            'フリー備考１０
            .txtFree_biko10.Text = DBHelper.GetString(argData.Head.free_biko10)
        End With

        With m_form.Ucl420107H02P01V01_Value_09_011

            '運賃
            '運賃　基本料金
            '運賃　割増　金額
            '運賃　速達指定額
            '運賃　割引額
            '運賃　郵便書留差出額
            '運賃　カキトメ料金
            '運賃　代引　引換額
            '運賃　その他
            '運賃　領収書
            daibiki_shinainshizei_kingaku = DBHelper.GetLong(argData.Head.unchin_amn)
            ' The same fee fields are read as in the row-based overload, and the displayed totals
            ' use the same formula below.
            Dim unchin_kihonryokin As Long = DBHelper.GetLong(argData.Head.kihonryokin_amn)
            Dim unchin_warimashi_amn As Long = DBHelper.GetLong(argData.Head.warimashi_amn)
            Dim re_unchin_sonota_amn As Long = DBHelper.GetLong(argData.Head.sokutatsushitei_amn)
            Dim unchin_waribiki_amn As Long = DBHelper.GetLong(argData.Head.waribiki_amn)
            Dim unchin_yuubinsyokei_amn As Long = DBHelper.GetLong(argData.Head.yuubinsyokei_amn)
            Dim unchin_kakitome_amn As Long = DBHelper.GetLong(argData.Head.kakitome_amn)
            Dim unchin_sonota_amn As Long = DBHelper.GetLong(argData.Head.daibiki_hikikae_amn)
            Dim unchin_sonota_amn_daibiki As Long = DBHelper.GetLong(argData.Head.sonota_amn)
            Dim unchin_ryosyu_amn As Long = DBHelper.GetLong(argData.Head.ryosyu_amn)

            Dim ryokin_unchin As Long = unchin_kihonryokin
            ' Same special-fee formula as the row-based overload, for example 100 + 300 + 200 - 50
            ' = 550.
            Dim tokushu_ryokin As Long = unchin_warimashi_amn + unchin_kakitome_amn + unchin_sonota_amn - unchin_waribiki_amn
            Dim unchin_total As Long = unchin_ryosyu_amn

            .ryokin_unchin_amt.Text = ryokin_unchin.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin.ToString("#,##0")
            .unchin_total_amt.Text = unchin_total.ToString("#,##0")


        End With

        With m_form.Ucl420107H02P01V01_Value_02_031
            '送り状プリンタ番号
            If DBHelper.GetString(argData.Head.print_no).Trim.Equals(String.Empty) Then
                ' This overload has no page mode. A blank printer code always tries the two-item
                ' auto selection, and a non-blank code is selected by value.
                If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled Then
                    .cmbPrint_no.SelectedIndex = 1
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(argData.Head.print_no).Trim
            End If


        End With
        '↓2012-01-24 送信予定時刻用
        Dim dtfrom As Date = DateTime.Now
        Dim errmsg As String = String.Empty
        ' Uses the record overload of calculateSoutatsuDate; the label rule is the same as for the
        ' row-based fill.
        If calculateSoutatsuDate(argData, dtfrom, errmsg) Then
            m_form.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", dtfrom, errmsg)
        End If
    End Sub

    ''' <summary>
    ''' テンプレート選択時　または　テンプレート設定時の制御処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)

        ' Reads the per-template settings for tpl_id and applies them to every control on the
        ' form: first the group settings built by InitGroupPlusTable, then the enabled state of
        ' each control. An id with no settings rows leaves all controls as they are.
        Dim dt As DataTable

        '各入力項目の状態制御
        dt = EntTemplate.SelectSettingData(tpl_id)
        If dt.Rows.Count > 0 Then
            ' InitGroupPlusTable converts the settings table before SetGroupPlus walks
            ' m_form.Controls; SetControlEnable then uses the raw table.
            Me.SetGroupPlus(m_form.Controls, Me.InitGroupPlusTable(dt))
            Me.SetControlEnable(m_form.Controls, dt)
        End If

    End Sub

    ''' <summary>
    ''' テンプレート選択1ページ目表示初期化処理
    ''' クリアボタンクリック時
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearView()

        '画面クリア
        Me.ClearView(m_form.Controls)
        ' The base ClearView walks m_form.Controls. The panels below are cleared by their own
        ' ClearView methods as well.
        m_form.Ucl420107H02P01V01_Value_031.ClearView()

        ' The last-used customer key codes are emptied together with the screen, unlike in
        ' ClearLoginView.
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        m_form.LastGoirai_kokyaku_key_cd = String.Empty
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = Nothing

        ' The product, group and set-product panels are cleared after the base clear, so their own
        ' reset logic has the final say.
        m_form.Ucl420107H02P01V01_Value_07_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()

    End Sub

    ''' <summary>
    ''' 継続入力２ページ目クリア関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearContinuousView()
        ' Clears the second page for continued entry. It uses the settings of the template now
        ' chosen in cmbTemplate, then restores the group inputs, printer choice, destination lock
        ' and designated-place controls that the settings-based clear does not cover.
        Dim dt As DataTable

        ' ToString is called on SelectedValue directly, so a template must be selected before this
        ' method runs.
        dt = EntTemplate.SelectSettingData(m_form.cmbTemplate.SelectedValue.ToString)

        '画面クリア

        '初期クリア用の関数では使用できない項目（常に活性のみの項目）はここでクリアする

        'グループコード　（入力項目）
        '2011/11/08 1286対応
        m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Enabled = True
        ' Re-enables the destination-group inputs that SetPageData disables for every page it
        ' shows.
        m_form.Ucl420107H02P01V01_Value_141.btnTodoke_group_cd.Enabled = True
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_cd.Enabled = True
        '2011/11/8 1286対応
        m_form.Ucl420107H02P01V01_Value_141.lblTodoke_group_nm.Enabled = True

        'ライブラリのクリア機能が現状使用できないため、暫定処理
        If dt.Rows.Count > 0 Then
            ' With no settings rows for the template, the settings-driven clear is skipped
            ' entirely and the other fields keep their values.
            Me.ClearContinuousView(m_form.Controls, dt)
        End If
        ' 項番11 詳細（始め）
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' Selects the second printer entry when nothing is selected, the combo holds exactly
            ' two items and it is enabled.
            If .cmbPrint_no.SelectedIndex <= 0 And .cmbPrint_no.Items.Count = 2 And .cmbPrint_no.Enabled Then
                .cmbPrint_no.SelectedIndex = 1
            End If
        End With
        ' 項番11 詳細（終わり）

        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        ' The group code is read right after the group panel's ClearView. An empty code unlocks
        ' the destination inputs, and a remaining code keeps them locked.
        If m_form.Ucl420107H02P01V01_Value_141.txtTodoke_group_cd.Text.Trim = String.Empty Then
            m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
        Else
            m_form.Ucl420107H02P01V01_Value_041.SetControls(False)
        End If
        ' The set-product panel is cleared without calling SetSetShohin, so the product panel
        ' keeps whatever enabled state it had.
        m_form.Ucl420107H02P01V01_Value_151.ClearView()


        ' Runs last so that the designated-place and post-office hold controls match the mail type
        ' still selected on the cleared page.
        Me.ShiteibasyoCheck()
    End Sub

    ''' <summary>
    ''' 継続入力２ページ目→１ページ目戻り
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearLoginView()

        '画面クリア
        Me.ClearView(m_form.Controls)
        ' Clears the same panels as ClearView but keeps the last-used key codes and the
        ' cash-on-delivery amount property.
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_07_031.ClearView()

        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()

    End Sub

#End Region

#Region "画面制御/画面表示およびバリエーション変更"

    ''' <summary>
    ''' 画面の入力内容を取得する
    ''' </summary>
    ''' <param name="T070DpcPlnTrxData"></param>
    ''' <param name="argFlg"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' 　Ver1.1　2011/12/15   23周目情報1613の対応
    ''' </history>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        ' Rebuilds the record from the screen. Head fields come from each panel, the Detail list
        ' is recreated, and the fee, threshold weight and JIS values are copied from compareRow.
        ' argFlg 2 builds a comparison snapshot: it drops the template number when none is
        ' selected and blanks the destination for grouped multi-piece shipments. argFlg 1 leaves
        ' the previous template number in place when none is selected.
        Dim T070DpcPlnTrxBDataWork As T070DpcPlnTrxBDw
        Dim argDrPdtMst As DataRow
        Dim meisai_no As Integer
        Dim setshohin_cd As String
        Dim dtGrpPdt As DataTable
        Dim drGrpPdt As DataRow

        ' Only Detail is replaced. Head fields that are not assigned below, such as member ids and
        ' yuso_kosu, keep whatever the passed record already held.
        T070DpcPlnTrxData.Detail = New ArrayList

        '受付データ区分
        T070DpcPlnTrxData.Head.input_kbn = "4"

        ' With argFlg 1 and no selection, template_no is not assigned at all and keeps its earlier
        ' value.
        If Not m_form.cmbTemplate.SelectedValue Is Nothing Then
            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(m_form.cmbTemplate.SelectedValue)
        End If


        ' For snapshots an unselected template becomes Nothing, so comparing with compareRow is
        ' not thrown off by an earlier template number.
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If

        '=================================================================================

        '明細番号
        T070DpcPlnTrxData.Head.meisai_no = "1"
        '明細枝番
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"
        ' The receipt date loses its slashes, so 1234/56/78 becomes 12345678, the inverse of the
        ' format used when filling the form.
        With m_form.Ucl420107H02P01V01_Value_01_021
            '受付年月日
            T070DpcPlnTrxData.Head.uketsuke_ymd = CType(.txtUketsuke_ymd.Text, String).Replace("/", "")
            '配送指定日
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            '配送予定時間帯区分
            If .rdoHaisoyoteitime_kbn1.Checked Then
                ' The first radio writes YUPACK_KANYI and the second writes YUBIAN_KANYI, so
                ' exactly one of the two codes is stored.
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
            'お客様管理番号
            T070DpcPlnTrxData.Head.okyakusama_kanri_no = .txtOkyakusama_kanri_no.Text
            '受注番号
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            '追跡番号
            T070DpcPlnTrxData.Head.tsuiseki_no = .txtTsuiseki_no.Text
        End With
        ' If no mail-type radio is checked, yubin_sbt keeps its previous value because none of the
        ' tests below assign it.
        With m_form.Ucl420107H02P01V01_Value_02_031
            '郵便種別
            If .rdoYubin_sbt1.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "1"
            End If
            If .rdoYubin_sbt2.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "2"
            End If
            If .rdoYubin_sbt3.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "3"
            End If
            If .rdoYubin_sbt5.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "5"
            End If
            If .rdoYubin_sbt6.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "6"
            End If
            If .rdoYubin_sbt7.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "7"
            End If
            If .rdoYubin_sbt8.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "8"
            End If
            If .rdoYubin_sbt9.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "9"
            End If

            ' Types 7 and 8 set haitatsu_zon_shiteiyubin_sbt to "1". Every other type, including
            ' none checked, gives "0".
            If .rdoYubin_sbt7.Checked Or .rdoYubin_sbt8.Checked Then       ' ★2014/01/14
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "1"
            Else
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "0"
            End If
            '代引き種類
            If .rdoDaibiki_sbt0.Checked Then
                ' daibiki_matome_kbn always mirrors daibiki_sbt, "0" without cash-on-delivery and
                ' "1" with it.
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
                T070DpcPlnTrxData.Head.daibiki_matome_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
                T070DpcPlnTrxData.Head.daibiki_matome_kbn = "1"
            End If

            'カキトメセキュリティ種別
            If .rdoKakitome_security_sbt0.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            End If
            If .rdoKakitome_security_sbt1.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "1"
            End If
            If .rdoKakitome_security_sbt2.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If
            If .rdoKakitome_security_sbt3.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "3"
            End If
            '送り状プリンタ番号
            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(.cmbPrint_no.SelectedValue)

            ' Commas from the display format are removed, so 1,234 is stored as 1234.
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")
        End With
        With m_form.Ucl420107H02P01V01_Value_031
            '代引・品代・金額
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")
            '代引・品代・消費税・金額
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "")

            ' The four derived cash-on-delivery amounts come from panel properties, not from text
            ' boxes, and are stored as ToString text.
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString

        End With
        ' The group code is always read from the screen, even in the snapshot branch below that
        ' blanks the destination fields.
        With m_form.Ucl420107H02P01V01_Value_141
            '届け先グループコード
            T070DpcPlnTrxData.Head.todoke_group_cd = .txtTodoke_group_cd.Text

        End With
        ' In the read branch, the hold zip, hold address, sort number and delivery office code
        ' come from panel properties set during the fill or the zip lookup, not from visible
        ' controls.
        With m_form.Ucl420107H02P01V01_Value_041

            ' For the snapshot only: when the count in yuso_kosu is 2 or more and tempData has a
            ' group code, destination fields are set to Nothing instead of being read. The
            ' condition reads tempData, not the form, so tempData must already hold the loaded
            ' record.
            If Not (argFlg = 2 And DBHelper.GetInt(yuso_kosu) >= 2 And tempData.Head.todoke_group_cd <> "") Then
                '届先　郵便番号
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = CType(.txtTodoke_kokyaku_zip.Text, String).Replace("_", "").Replace("-", "")
                '届先　お客様住所１
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr1 = .txtTodoke_kokyaku_adr1.Text
                '届先　お客様住所２
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr2 = .txtTodoke_kokyaku_adr2.Text
                '届先　お客様住所３
                T070DpcPlnTrxData.Head.todoke_kokyaku_adr3 = .txtTodoke_kokyaku_adr3.Text
                '届先　お客様名称１
                T070DpcPlnTrxData.Head.todoke_kokyaku1_nm = .txtTodoke_kokyaku1_nm.Text
                '届先　お客様名称２
                T070DpcPlnTrxData.Head.todoke_kokyaku2_nm = .txtTodoke_kokyaku2_nm.Text

                '届先　敬称区分
                T070DpcPlnTrxData.Head.todoke_keisho_kbn = DBHelper.GetString(.cmbTodoke_keisho_kbn.SelectedValue)
                '届先　お客様キー項目
                T070DpcPlnTrxData.Head.todoke_kokyaku_key_cd = .txtTodoke_kokyaku_key_cd.Text
                '届先　お客様電話番号
                T070DpcPlnTrxData.Head.todoke_kokyaku_tel = .txtTodoke_kokyaku_tel.Text
                '届先　お客様ＥメールＩＤ
                T070DpcPlnTrxData.Head.todoke_mail1_adr = .txtTodoke_mail1_adr.Text
                '届先　局留め　区分
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked, "1", "0"))

                '届先　局留め　郵便番号
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip

                '届先　局留め　郵便局名
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text
                '届先　局留め　住所
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr

                '仕分け番号(BC)
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                '配達店コード
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd

            Else

                '同一のグループを指定している場合は届先情報をクリア
                T070DpcPlnTrxData.Head.todoke_kokyaku_zip = Nothing
                ' This branch also sets to Nothing the second mail address and three mail flags,
                ' which the read branch never assigns.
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

        ' The pickup zip loses underscores and hyphens, so 123-4567 is stored as 1234567.
        With m_form.Ucl420107H02P01V01_Value_05_031
            '集配　利用　同一　区分
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked, "1", "0"))
            '集配　郵便番号
            T070DpcPlnTrxData.Head.goirai_kokyaku_zip = CType(.txtGoirai_kokyaku_zip.Text, String).Replace("_", "").Replace("-", "")
            '集配　お客様住所１
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr1 = .txtGoirai_kokyaku_adr1.Text
            '集配　お客様住所２
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr2 = .txtGoirai_kokyaku_adr2.Text
            '集配　お客様住所３
            T070DpcPlnTrxData.Head.goirai_kokyaku_adr3 = .txtGoirai_kokyaku_adr3.Text
            '集配　お客様名称１
            T070DpcPlnTrxData.Head.goirai_kokyaku1_nm = .txtGoirai_kokyaku1_nm.Text
            '集配　お客様名称２
            T070DpcPlnTrxData.Head.goirai_kokyaku2_nm = .txtGoirai_kokyaku2_nm.Text
            '集配　お客様敬称区分
            T070DpcPlnTrxData.Head.goirai_keisho_kbn = DBHelper.GetString(.cmbGoirai_keisho_kbn.SelectedValue)
            '集配　お客様キー項目
            T070DpcPlnTrxData.Head.goirai_kokyaku_key_cd = .txtGoirai_kokyaku_key_cd.Text
            '集配　お客様電話番号
            T070DpcPlnTrxData.Head.goirai_kokyaku_tel = .txtGoirai_kokyaku_tel.Text
            '集配　お客様ＥメールＩＤ
            T070DpcPlnTrxData.Head.goirai_mail1_adr = .txtGoirai_mail1_adr.Text
            '集配　お客様メール区分
            If .rdoGoirai_todokemail_kbn0.Checked Then
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "0"
            Else
                T070DpcPlnTrxData.Head.goirai_todokemail_kbn = "1"
            End If
        End With
        With m_form.Ucl420107H02P01V01_Value_061
            '記事１
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text
            '記事２
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text
        End With
        With m_form.Ucl420107H02P01V01_Value_151
            'セット商品コード
            T070DpcPlnTrxData.Head.setshohin_cd = .txtSetshohin_cd.Text
            'セット商品区分
            T070DpcPlnTrxData.Head.setshohin_kbn = DBHelper.GetString(.cmbSetshohin_kbn.SelectedValue)
        End With
        ' Detail lines depend on the set product code. With no code, one line is built from the
        ' product panel's properties and given remarks from T070PdtMst. With a code, one line is
        ' built per component row from T070GrpPdtMst, and no screen values are used for those
        ' lines.
        With m_form.Ucl420107H02P01V01_Value_07_031
            '-----------------------------------------------------------------------------------
            '2011/9/22プロトタイプ検討にて
            '金額項目の明細は親に計上せず明細に設定する
            '-----------------------------------------------------------------------------------

            'セット商品の構成商品を取得
            setshohin_cd = CType(m_form.Ucl420107H02P01V01_Value_151.txtSetshohin_cd.Text, String)
            ' The component query runs even when the code is empty; its result is used only in the
            ' set branch.
            dtGrpPdt = T070GrpPdtMst.GetSetShohinData(setshohin_cd)
            ' Line numbers start at 0. A single product gives one line "0", and a set with three
            ' components gives "0", "1" and "2".
            meisai_no = 0
            ' The code is compared untrimmed, so a code made only of spaces takes the set branch
            ' and builds lines from whatever the query returns.
            If setshohin_cd = "" Then

                ' A new detail object per line keeps each list entry independent.
                T070DpcPlnTrxBDataWork = New T070DpcPlnTrxBDw()

                '明細枝番号
                T070DpcPlnTrxBDataWork.m_Detail.meisai_no = meisai_no.ToString

                '商品コード
                T070DpcPlnTrxBDataWork.m_Detail.shohin_cd = DBHelper.GetString(.shohin_cd)
                '商品名称
                T070DpcPlnTrxBDataWork.m_Detail.shohin_nm = DBHelper.GetString(.shohin_nm)
                '商品数量
                T070DpcPlnTrxBDataWork.m_Detail.shohin_suryo = DBHelper.GetString(.shohin_suryo)
                '商品重量
                T070DpcPlnTrxBDataWork.m_Detail.shohin_jyuryo = DBHelper.GetString(.shohin_jyuryo)
                '商品単価
                T070DpcPlnTrxBDataWork.m_Detail.shohin_tanka = DBHelper.GetString(.shohin_tanka)
                '税率区分
                T070DpcPlnTrxBDataWork.m_Detail.tax_rate_kbn = DBHelper.GetString(.tax_rate_kbn).Trim()
                '商品金額
                T070DpcPlnTrxBDataWork.m_Detail.shohin_kingaku = DBHelper.GetString(.shohin_kingaku)

                '商品マスタから備考を取得する
                argDrPdtMst = T070PdtMst.FindByPrimaryKeyNotSetShohin(T070DpcPlnTrxBDataWork.m_Detail.shohin_cd, Nothing)
                ' When the product is not found in the master, the ten remark fields stay unset on
                ' this line.
                If Not argDrPdtMst Is Nothing Then
                    '商品備考１
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko01 = DBHelper.GetString(argDrPdtMst("shohin_biko01"))
                    '商品備考２
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko02 = DBHelper.GetString(argDrPdtMst("shohin_biko02"))
                    '商品備考３
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko03 = DBHelper.GetString(argDrPdtMst("shohin_biko03"))
                    '商品備考４
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko04 = DBHelper.GetString(argDrPdtMst("shohin_biko04"))
                    '商品備考５
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko05 = DBHelper.GetString(argDrPdtMst("shohin_biko05"))
                    '商品備考６
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko06 = DBHelper.GetString(argDrPdtMst("shohin_biko06"))
                    '商品備考７
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko07 = DBHelper.GetString(argDrPdtMst("shohin_biko07"))
                    '商品備考８
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko08 = DBHelper.GetString(argDrPdtMst("shohin_biko08"))
                    '商品備考９
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko09 = DBHelper.GetString(argDrPdtMst("shohin_biko09"))
                    '商品備考１０
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko10 = DBHelper.GetString(argDrPdtMst("shohin_biko10"))
                End If

                '更新ログイングループID
                T070DpcPlnTrxBDataWork.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
                '更新ログインユーザID
                T070DpcPlnTrxBDataWork.m_Detail.koshin_login_user_id = SystemContext.LoginUserID

                ' Exactly one line is added on this branch, even when the product code is empty.
                T070DpcPlnTrxData.Detail.Add(T070DpcPlnTrxBDataWork)

            Else
                ' A set code with no component rows leaves Detail empty. Quantity or price typed
                ' into the product panel is not used while a set code is entered.
                For Each drGrpPdt In dtGrpPdt.Rows
                    T070DpcPlnTrxBDataWork = New T070DpcPlnTrxBDw()

                    '明細枝番号
                    T070DpcPlnTrxBDataWork.m_Detail.meisai_no = meisai_no.ToString
                    '商品コード
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_cd = DBHelper.GetString(drGrpPdt("shohin_cd"))
                    '商品名称
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_nm = DBHelper.GetString(drGrpPdt("shohin_nm"))
                    '商品数量
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_suryo = DBHelper.GetString(drGrpPdt("shohin_suryo"))
                    '商品重量
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_jyuryo = DBHelper.GetString(drGrpPdt("shohin_jyuryo"))
                    '商品単価
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_tanka = DBHelper.GetString(drGrpPdt("shohin_tanka"))
                    '商品金額
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_kingaku = DBHelper.GetString(drGrpPdt("shohin_kingaku"))
                    '税率区分
                    T070DpcPlnTrxBDataWork.m_Detail.tax_rate_kbn = DBHelper.GetString(drGrpPdt("tax_rate_kbn"))
                    '商品備考１
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko01 = DBHelper.GetString(drGrpPdt("shohin_biko01"))
                    '商品備考２
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko02 = DBHelper.GetString(drGrpPdt("shohin_biko02"))
                    '商品備考３
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko03 = DBHelper.GetString(drGrpPdt("shohin_biko03"))
                    '商品備考４
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko04 = DBHelper.GetString(drGrpPdt("shohin_biko04"))
                    '商品備考５
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko05 = DBHelper.GetString(drGrpPdt("shohin_biko05"))
                    '商品備考６
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko06 = DBHelper.GetString(drGrpPdt("shohin_biko06"))
                    '商品備考７
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko07 = DBHelper.GetString(drGrpPdt("shohin_biko07"))
                    '商品備考８
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko08 = DBHelper.GetString(drGrpPdt("shohin_biko08"))
                    '商品備考９
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko09 = DBHelper.GetString(drGrpPdt("shohin_biko09"))
                    '商品備考１０
                    T070DpcPlnTrxBDataWork.m_Detail.shohin_biko10 = DBHelper.GetString(drGrpPdt("shohin_biko10"))
                    '更新ログイングループID
                    T070DpcPlnTrxBDataWork.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
                    '更新ログインユーザID
                    T070DpcPlnTrxBDataWork.m_Detail.koshin_login_user_id = SystemContext.LoginUserID

                    T070DpcPlnTrxData.Detail.Add(T070DpcPlnTrxBDataWork)

                    ' Numbering advances only after the line is added, so the first component
                    ' keeps 0.
                    meisai_no += 1

                Next
            End If

            '商品重量（数量）【一覧】
            T070DpcPlnTrxData.Head.shohin_jyuryo_amn = .txtShohin_jyuryo_amn.Text.Replace(",", "")
            '規格外　規格内　区分
            T070DpcPlnTrxData.Head.field_yobi03 = DBHelper.GetString(IIf(.chkTeikeigaiKikakugai_Flg.Checked, "1", "0"))

            '厚さ　区分
            T070DpcPlnTrxData.Head.size_kbn = DBHelper.GetString(.cmbAtsusa_kbn.SelectedValue)
            ' The order date loses its slashes before being stored in field_yobi07.
            T070DpcPlnTrxData.Head.field_yobi07 = DBHelper.GetString(.txtOrder_ymd.Text).Replace("/", "")

        End With

        With m_form.Ucl420107H02P01V01_Value_08_021
            '配達指定　種別
            If .chkHaitatsushitei_sbt.Checked Then
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "1"
            Else
                ' With the box unchecked, the code is derived: "3" whenever the time-band combo is
                ' enabled, otherwise the add-on service value when it is 6, 7 or 8, otherwise "0".
                ' For example, type 9 with service 6 and the band combo disabled gives "6".
                If .cmbHaitatsushitei_zon_kbn.Enabled Then
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "3"
                ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "6" Then        ' ★2014/01/14
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "6"
                ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "7" Then        ' ★2014/01/14
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "7"
                ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "8" Then        ' ★2014/01/14
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "8"
                Else
                    T070DpcPlnTrxData.Head.haitatsushitei_sbt = "0"
                End If

            End If
            '配達指定　日
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            '配達指定　帯区分
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
            'コンビニ店舗区分別コード
            If .chkShiteibasyo_Flg.Checked Then
                ' A checked designated-place box writes code "6" together with the three combo
                ' values.
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
                'コンビニ業者コード
                T070DpcPlnTrxData.Head.cvs_gyosya_cd = DBHelper.GetString(.cmbShiteibasyo_kibou1.SelectedValue)
                'コンビニコード
                T070DpcPlnTrxData.Head.cvs_cvs_cd = DBHelper.GetString(.cmbShiteibasyo_kibou2.SelectedValue)
                'チェックポイントコード
                T070DpcPlnTrxData.Head.cvs_tenpo_cd = DBHelper.GetString(.cmbShiteibasyo_chime.SelectedValue)
            Else
                ' When unchecked, the code kept in the m_cvs fields during loading is written
                ' back. After a row-based fill with code "0", this writes "0" and empty codes.
                If m_cvs_hanbetsu_cd <> String.Empty Then
                    T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = m_cvs_hanbetsu_cd
                    T070DpcPlnTrxData.Head.cvs_gyosya_cd = m_cvs_gyosya_cd
                    T070DpcPlnTrxData.Head.cvs_cvs_cd = m_cvs_cvs_cd
                    T070DpcPlnTrxData.Head.cvs_tenpo_cd = m_cvs_tenpo_cd
                Else
                    ' Empty m_cvs fields, for example before any row-based fill, fall back to "0"
                    ' and empty codes.
                    T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
                    T070DpcPlnTrxData.Head.cvs_gyosya_cd = ""
                    T070DpcPlnTrxData.Head.cvs_cvs_cd = ""
                    T070DpcPlnTrxData.Head.cvs_tenpo_cd = ""
                End If

            End If
        End With
        With m_form.Ucl420107H02P01V01_Value_161
            'フリー備考１
            T070DpcPlnTrxData.Head.free_biko01 = .txtFree_biko01.Text
            'フリー備考２
            T070DpcPlnTrxData.Head.free_biko02 = .txtFree_biko02.Text
            'フリー備考３
            T070DpcPlnTrxData.Head.free_biko03 = .txtFree_biko03.Text
            'フリー備考４
            T070DpcPlnTrxData.Head.free_biko04 = .txtFree_biko04.Text
            'フリー備考５
            T070DpcPlnTrxData.Head.free_biko05 = .txtFree_biko05.Text
            'フリー備考６
            T070DpcPlnTrxData.Head.free_biko06 = .txtFree_biko06.Text
            'フリー備考７
            T070DpcPlnTrxData.Head.free_biko07 = .txtFree_biko07.Text
            'フリー備考８
            T070DpcPlnTrxData.Head.free_biko08 = .txtFree_biko08.Text
            'フリー備考９
            T070DpcPlnTrxData.Head.free_biko09 = .txtFree_biko09.Text
            'フリー備考１０
            T070DpcPlnTrxData.Head.free_biko10 = .txtFree_biko10.Text

        End With

        '運賃
        T070DpcPlnTrxData.Head.unchin_amn = compareRow.Head.unchin_amn
        '運賃　基本料金
        T070DpcPlnTrxData.Head.kihonryokin_amn = compareRow.Head.kihonryokin_amn
        '運賃　割増　金額
        T070DpcPlnTrxData.Head.warimashi_amn = compareRow.Head.warimashi_amn
        '運賃　速達指定額
        T070DpcPlnTrxData.Head.sokutatsushitei_amn = compareRow.Head.sokutatsushitei_amn
        '運賃　割引額
        T070DpcPlnTrxData.Head.waribiki_amn = compareRow.Head.waribiki_amn
        '運賃　郵便書留差出額
        T070DpcPlnTrxData.Head.yuubinsyokei_amn = compareRow.Head.yuubinsyokei_amn
        '運賃　カキトメ料金
        T070DpcPlnTrxData.Head.kakitome_amn = compareRow.Head.kakitome_amn
        '運賃　代引引換額
        T070DpcPlnTrxData.Head.daibiki_hikikae_amn = compareRow.Head.daibiki_hikikae_amn
        '運賃　その他
        T070DpcPlnTrxData.Head.sonota_amn = compareRow.Head.sonota_amn
        '運賃　領収書
        T070DpcPlnTrxData.Head.ryosyu_amn = compareRow.Head.ryosyu_amn
        '運賃　閾値重量
        T070DpcPlnTrxData.Head.shikii_jyuryo = compareRow.Head.shikii_jyuryo
        '都道府県JISコード
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = compareRow.Head.todoke_kokyaku_jis
        ' Fee results, threshold weight and both JIS codes are copied from compareRow into the
        ' record. When GetData(compareRow, 2) runs, these lines copy compareRow onto itself, which
        ' is why those values survive each new snapshot.
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = compareRow.Head.goirai_kokyaku_jis

    End Sub

    ''' <summary>
    ''' Todoke再設定関数
    ''' </summary>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Refreshes tempData from the screen with argFlg 1 and returns it. SetPageData calls this
        ' right after filling the form.
        Call GetData(tempData, 1)
        Return tempData
    End Function
    ''' <summary>
    ''' Builds a new record with only a few fields filled: ids from SystemContext, input_kbn "4",
    ''' mail type, cash-on-delivery, security type, an add-on service code and a designated-place
    ''' code of "6" or "0". YubinCheck passes it to CheckUnchinKahi.
    ''' </summary>
    Public Function GetDataForPrintNo() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        Dim T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData
        T070DpcPlnTrxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData


        ' yubin_sbt starts as "0", but the chain below assigns it in every case and falls back to
        ' "1" when no other radio is checked.
        T070DpcPlnTrxData.Head.yubin_sbt = "0"
        T070DpcPlnTrxData.Head.input_kbn = "4"
        T070DpcPlnTrxData.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
        T070DpcPlnTrxData.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
        T070DpcPlnTrxData.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID
        With m_form.Ucl420107H02P01V01_Value_02_031

            '郵便種別
            If .rdoYubin_sbt2.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "2"
            ElseIf .rdoYubin_sbt3.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "3"
            ElseIf .rdoYubin_sbt5.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "5"
            ElseIf .rdoYubin_sbt6.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "6"
            ElseIf .rdoYubin_sbt7.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "7"
            ElseIf .rdoYubin_sbt8.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "8"
            ElseIf .rdoYubin_sbt9.Checked Then
                T070DpcPlnTrxData.Head.yubin_sbt = "9"
            Else
                ' The fallback covers both radio 1 and no radio checked, unlike GetData, which
                ' leaves the field as it was.
                T070DpcPlnTrxData.Head.yubin_sbt = "1"
            End If

            '代引き種類
            If .rdoDaibiki_sbt0.Checked Then
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If

            'カキトメセキュリティ種別
            If .rdoKakitome_security_sbt0.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            End If
            If .rdoKakitome_security_sbt1.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "1"
            End If
            If .rdoKakitome_security_sbt2.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            End If
            If .rdoKakitome_security_sbt3.Checked Then
                T070DpcPlnTrxData.Head.kakitome_security_sbt = "3"
            End If

        End With
        ' Unlike GetData, the delivery-designation box and the time-band combo are ignored. Only
        ' add-on values 6, 7 and 8 are kept, and everything else gives "0".
        With m_form.Ucl420107H02P01V01_Value_08_021
            '配達指定　種別
            If DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "6" Then    ' ★2014/01/14
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "6"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "7" Then    ' ★2014/01/14
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "7"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "8" Then    ' ★2014/01/14
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "8"
            Else
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "0"
            End If

            ' コンビニ店舗区分別コード
            If .chkShiteibasyo_Flg.Checked Then
                ' Only the checkbox is reflected; the convenience-store codes are not filled in
                ' this record.
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "6"
            Else
                T070DpcPlnTrxData.Head.cvs_hanbetsu_cd = "0"
            End If


        End With
        Return T070DpcPlnTrxData
    End Function
    ''' <summary>
    ''' Puts the two master article texts into the article fields. When both fields are empty they
    ''' are written without asking. If either has text, the user must confirm, and Cancel keeps the
    ''' current texts.
    ''' </summary>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        '記事が空の場合はそのまま設定する
        Dim answer As DialogResult
        With m_form
            ' Both fields must be empty for the silent overwrite; a single non-empty field is
            ' enough to show the prompt.
            If (.Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" _
                    AndAlso .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "") Then
                .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
            Else
                answer = MessageBox.Show(MessageManger.GetMessage("I0742010216"), "情報", _
                             MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

                ' The texts are replaced only on OK, and both are replaced together even if one of
                ' them was empty.
                If answer = DialogResult.OK Then

                    .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                    .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2

                End If

            End If
        End With
    End Sub

#End Region

#Region "動的制御"

    ''' <summary>
    ''' 代引種類による代引項目の制御関数
    ''' </summary>
    Public Sub MotochakuCheck()

        ' With cash-on-delivery chosen, enables its inputs, calculation button and amount labels
        ' and disables security option 3, moving a checked option 3 back to option 0. Otherwise it
        ' disables them, sets both amount texts to "0", clears the panel and re-enables option 3.
        With m_form.Ucl420107H02P01V01_Value_031

            '●代引種類の「代引きあり」ラジオボタンON時
            If m_form.Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.Checked Then

                '以下の入力活性化
                '	代引き品代金額（入力後にカンマ挿入）
                .txtDaibiki_shinadai_kingaku.Enabled = True

                ' ChkTaxKbn "1" allows a separate consumption-tax amount. Any other value locks
                ' that field and forces it to "0".
                If .ChkTaxKbn = "1" Then
                    .txtDaibiki_shinashohizei_kingaku.Enabled = True
                Else
                    .txtDaibiki_shinashohizei_kingaku.Enabled = False
                    .txtDaibiki_shinashohizei_kingaku.Text = "0"
                End If

                .btnDaibiki.Enabled = True
                '代引き・品代・金額ラベル
                .lblDaibiki_shinadai_kingaku.Enabled = True
                '代引き・品代・消費税・金額ラベル
                .lblDaibiki_shinashohizei_kingaku.Enabled = True
                '代引き・品代・印紙税・金額ラベル
                .lblDaibiki_shinainshizei_kingaku2.Enabled = True
                .lblDaibiki_shinainshizei_kingaku.Enabled = True
                '代引き・品代・送金・金額ラベル
                .lblDaibiki_shinasokin_kingaku2.Enabled = True
                .lblDaibiki_shinasokin_kingaku.Enabled = True
                '送金額ラベル
                .lblDaibiki_shinasokin_amn2.Enabled = True
                .lblDaibiki_shinasokin_amn.Enabled = True

                ' 2012/02/20 代引の場合カキトメセキュリティは設定できない
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = False
                ' Option 3 would otherwise stay checked while disabled, so it is moved to option
                ' 0.
                If m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
                    m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked = True
                End If
            Else

                '＜上記以外の場合＞（代引きなしラジオボタンON時）
                '以下の入力非活性化
                '代引き品代金額クリア＆入力不可
                .txtDaibiki_shinadai_kingaku.Enabled = False
                '代引き品代消費税額クリア＆入力不可
                .txtDaibiki_shinashohizei_kingaku.Enabled = False

                ' Both amount texts are set to "0" rather than emptied, so GetData stores "0" for
                ' them.
                .txtDaibiki_shinadai_kingaku.Text = "0"
                .txtDaibiki_shinashohizei_kingaku.Text = "0"

                '計算ボタン非活性
                .btnDaibiki.Enabled = False
                '代引き・品代・金額ラベル
                .lblDaibiki_shinadai_kingaku.Enabled = False

                '代引き・品代・消費税・金額ラベル
                .lblDaibiki_shinashohizei_kingaku.Enabled = False
                '代引き・品代・印紙税・金額ラベル
                .lblDaibiki_shinainshizei_kingaku2.Enabled = False
                .lblDaibiki_shinainshizei_kingaku.Enabled = False
                '代引き・品代・送金・金額ラベル
                .lblDaibiki_shinasokin_kingaku2.Enabled = False
                .lblDaibiki_shinasokin_kingaku.Enabled = False
                '送金額ラベル
                .lblDaibiki_shinasokin_amn2.Enabled = False
                .lblDaibiki_shinasokin_amn.Enabled = False

                ' The panel's own ClearView runs after the texts were set to "0", so any values it
                ' resets take effect last.
                .ClearView()

                ' 2012/02/20 代引の場合カキトメセキュリティは設定できない
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = True

            End If
        End With
    End Sub


    ''' <summary>
    ''' Decides whether the set product or the single product drives the detail. An empty code, or a
    ''' code whose name cannot be found, leaves the product panel usable. A known code calls the set
    ''' panel's SetView and disables and clears the product panel.
    ''' </summary>
    Public Sub SetSetShohin()

        Dim strSetShohinNm As String

        With m_form.Ucl420107H02P01V01_Value_151
            ' Trim makes a code of only spaces count as empty, but the name lookup below uses the
            ' untrimmed text.
            If CType(.txtSetshohin_cd.Text.Trim, String) = String.Empty Then

                'セット商品コードが未入力の場合は商品を使用可とする
                .lblSetshohin_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_07_031.SetView(True)
                Return
            End If

            'セット商品名称取得
            strSetShohinNm = T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
            ' セット商品名称が取得できなかった場合
            '   =セット商品マスタ、商品マスタの検索でレコードなしはセット商品コード設定なしと同じ処理を行う
            If strSetShohinNm = String.Empty Then
                ' 商品の設定も使用可とする
                m_form.Ucl420107H02P01V01_Value_07_031.SetView(True)
                Return
            End If

            ' The product panel is cleared after being disabled, so GetData's single-product path
            ' sees empty values if it runs while the set code is present.
            .SetView()
            m_form.Ucl420107H02P01V01_Value_07_031.SetView(False)
            m_form.Ucl420107H02P01V01_Value_07_031.ClearView()
        End With

    End Sub


    ''' <summary>
    ''' 郵便種類項目の選択時の各変更制御
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 　Ver1.1　2011/12/15   23周目情報No1595ご対応	
    ''' </history>
    Public Sub YubinCheck()
        ' Four branches on the mail type. Types 5 and 6 lock security, delivery designation,
        ' cash-on-delivery, weight, thickness, add-on service and the size flag. Types 7 and 8
        ' allow date and band designation with limited security. Type 9 allows thickness, and the
        ' add-on service when a fee check and tracking-number stock allow it. Every other type
        ' restores general settings with date, band, thickness and add-on service off.
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' "Or" evaluates both radios; either one being checked selects the locked branch.
            If .rdoYubin_sbt5.Checked Or .rdoYubin_sbt6.Checked Then

                'カキトメ・セキュリティ制御
                .rdoKakitome_security_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .rdoKakitome_security_sbt3.Enabled = False

                '配達指定種別制御
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = False

                '代引種類
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False

                '重量入力	非活性
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.lblShohin_jyuryo_amn.Enabled = False

                ' Type 5 fixes the weight text to "1000" and keeps the fee calculation button
                ' enabled. Type 6 empties the weight and disables the button.
                If .rdoYubin_sbt5.Checked Then
                    '重量	1kg	設定
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = "1000"
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True
                End If

                If .rdoYubin_sbt6.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = False
                End If

                '配達指定　日、帯	非活性
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = False
                ' Setting SelectedIndex to -1 leaves no time band selected, so GetData stores an
                ' empty band code.
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1  'NO.156の項目4の対応
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = False

                '厚さ区分
                m_form.Ucl420107H02P01V01_Value_07_031.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedIndex = -1 '非選択
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.Enabled = False

                '付加サービス
                m_form.Ucl420107H02P01V01_Value_08_021.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedIndex = -1 '非選択
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.Enabled = False

                '定形外規格外
                m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = False

            ' For types 7 and 8 the current security choice is not reset; only the enabled states
            ' of the options change.
            ElseIf .rdoYubin_sbt7.Checked Or .rdoYubin_sbt8.Checked Then

                'カキトメ・セキュリティ制御
                .rdoKakitome_security_sbt0.Enabled = True
                ' Only security options 0 and 2 stay selectable for these types.
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = True
                .rdoKakitome_security_sbt3.Enabled = False

                '代引種類
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False

                '配達指定
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = True

                '重量入力	活性
                If Not m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True Then
                    ' The weight is emptied only if the box was disabled, for example after type 5
                    ' or 6 locked it with a fixed value. A weight the user typed survives
                    ' switching between other types.
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_031.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True

                '計算ボタン活性
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                '厚さ　区分
                m_form.Ucl420107H02P01V01_Value_07_031.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedIndex = -1 '非選択
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.Enabled = False

                '付加サービス
                m_form.Ucl420107H02P01V01_Value_08_021.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedIndex = -1 '非選択
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.Enabled = False

                ' Only type 8 in this branch may carry the non-standard size flag; type 7 clears
                ' and locks it.
                If .rdoYubin_sbt8.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked = False
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = False
                End If

            ' Type 9 locks security at option 0 and cash-on-delivery at none, like types 5 and 6,
            ' but enables weight and thickness.
            ElseIf .rdoYubin_sbt9.Checked Then        ' ★2014/01/14

                .rdoKakitome_security_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Enabled = False      '設定不可とする
                .rdoKakitome_security_sbt1.Enabled = False      '設定不可とする
                .rdoKakitome_security_sbt2.Enabled = False      '設定不可とする
                .rdoKakitome_security_sbt3.Enabled = False      '設定不可とする

                '代引き
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False

                '重量入力	活性
                If Not m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_031.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True

                '厚さ　区分
                m_form.Ucl420107H02P01V01_Value_07_031.lblAtsusa_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.Enabled = True

                ' The add-on service stays unavailable unless both checks below succeed.
                Dim flgHaitatsusiteiSbt As Boolean '付加サービス使用可否フラグ
                flgHaitatsusiteiSbt = False

                Dim dtWaku As DataTable
                Dim ChkAddService As T070DpcPlnTrxHer.T070DpcPlnTrxData

                ' The test record is built from the current screen and given add-on code "6", so
                ' CheckUnchinKahi judges whether that service is accepted for the current choices.
                ChkAddService = GetDataForPrintNo()
                ChkAddService.Head.haitatsushitei_sbt = "6"

                If CheckUnchinKahi(ChkAddService) Then

                    dtWaku = T070MemberTuisekiNoWaku.SelectRecord("2", "105")

                    If Not dtWaku Is Nothing Then
                        If dtWaku.Rows.Count > 0 Then
                            ' The tracking-number stock for "2"/"105" must exist and have a count
                            ' above zero. Nothing, no rows or a zero count all keep the service
                            ' unavailable.
                            If Utility.Core.ReplaceNullValueAsInteger(DBHelper.GetInt(dtWaku.Rows(0)("tsuiseki_no_kosu")), 0) > 0 Then
                                flgHaitatsusiteiSbt = True

                            End If

                        End If

                    End If

                End If

                If flgHaitatsusiteiSbt Then
                    m_form.Ucl420107H02P01V01_Value_08_021.lblAddService.Enabled = True '付加サービス
                    m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.Enabled = True

                Else
                    ' When unavailable, the combo is set to "0" before being disabled, so the date
                    ' test below never sees service "6".
                    m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue = "0" '非選択
                    m_form.Ucl420107H02P01V01_Value_08_021.lblAddService.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.Enabled = False
                End If

                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = False       '配達帯
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1    '配達帯 非選択
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = False       '配達帯

                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = False   '配達指定種別
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = False   '配達指定種別 非選択
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = False '配達指定種別

                ' Only add-on service "6" opens the delivery date. Any other value clears the date
                ' and locks it.
                If DBHelper.GetString(m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedValue).Trim = "6" Then
                    m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = True '日付
                    m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = False '日付
                    m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Text = ""
                    m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = False

                End If


                '計算ボタン活性
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                ' Type 9 never carries the non-standard size flag; it is cleared and locked.
                m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked = False
                m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = False

            Else

                'カキトメ・セキュリティ制御
                .rdoKakitome_security_sbt0.Enabled = True
                ' Options 0 to 2 are opened for the general mail types; option 3 depends on
                ' cash-on-delivery below.
                .rdoKakitome_security_sbt1.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True

                '代引きなしの場合のみ使用可
                If .rdoDaibiki_sbt0.Checked Then
                    ' Option 3 is allowed only without cash-on-delivery, which matches the rule
                    ' MotochakuCheck applies.
                    .rdoKakitome_security_sbt3.Enabled = True
                Else
                    .rdoKakitome_security_sbt3.Enabled = False
                End If

                ' The delivery-designation box is re-enabled but not checked or unchecked, so a
                ' loaded "1" survives.
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = True

                '代引種類
                .rdoDaibiki_sbt0.Enabled = True
                .rdoDaibiki_sbt1.Enabled = True

                '重量入力
                If Not m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_031.lblShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True

                '計算ボタン活性
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                ' The designation label becomes enabled while the date and band inputs below are
                ' locked and cleared for general types.
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = True   '配達指定種別：表示

                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = False '日付
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = False '配達帯
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1  '配達帯
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = False

                '厚さ
                m_form.Ucl420107H02P01V01_Value_07_031.lblAtsusa_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.Enabled = False

                '付加サービス
                m_form.Ucl420107H02P01V01_Value_08_021.lblAddService.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_021.CmbAddService.Enabled = False

                ' Only type 3 in this branch may carry the non-standard size flag; other types
                ' clear and lock it.
                If .rdoYubin_sbt3.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = True
                Else
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Checked = False  '定形外規格外
                    m_form.Ucl420107H02P01V01_Value_07_031.chkTeikeigaiKikakugai_Flg.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_07_031.lblTeikeigaiKikakugai_Flg.Enabled = False
                End If

            End If

        End With
    End Sub


    ''' <summary>
    ''' メール区分の活性関数、非活性化関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetMailEnable()
        ' Applies the user setting from T070UsrLinMst. A haitatsukanryo_mail_kbn of "0" disables
        ' the mail choice and forces option 0. Any other value enables it without changing the
        ' choice. With no user row, nothing changes.
        Dim dr As DataRow

        dr = T070UsrLinMst.FindByPrimaryKey()

        If Not dr Is Nothing Then

            With m_form.Ucl420107H02P01V01_Value_05_031
                ' Enabling does not restore a previous choice; option 0 stays checked if an
                ' earlier "0" setting forced it.
                If DBHelper.GetString(dr("haitatsukanryo_mail_kbn")) = "0" Then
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
    ''' Locks or unlocks the destination panel according to the group code. An empty code clears the
    ''' group name and enables the destination inputs, and any code disables them. Nothing happens
    ''' while the group-code box is disabled, as it is after SetPageData.
    ''' </summary>
    Public Sub SetTodokeGroup()
        With m_form.Ucl420107H02P01V01_Value_141
            '非活性の場合は処理しない
            If Not .txtTodoke_group_cd.Enabled Then
                Exit Sub
            End If

            ' Trim makes a code of only spaces count as empty and unlocks the destination.
            If CType(.txtTodoke_group_cd.Text.Trim, String) = String.Empty Then
                .lblTodoke_group_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
                Return
            End If

            ' A non-empty code locks the destination panel without checking whether the code
            ' exists; the group name label is not updated here.
            m_form.Ucl420107H02P01V01_Value_041.SetControls(False)
        End With

    End Sub

#End Region

#Region "データ取得・保存処理"
    ''' <summary>
    ''' Applies a chosen product's defaults. Thickness is applied only when its combo is enabled.
    ''' The security type also drives cash-on-delivery: "0" checks no cash-on-delivery, while "1"
    ''' and "2" turn it on. Other codes change neither radio.
    ''' </summary>
    Public Sub InitShohinNm(ByVal productRow As T070PdtMst.ProductRow)
        With m_form.Ucl420107H02P01V01_Value_07_031
            '厚さ区分
            If .cmbAtsusa_kbn.Enabled = True Then
                .cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(productRow.size_kbn)

            End If

        End With

        ' Security and cash-on-delivery radios are set even if YubinCheck has disabled them,
        ' because only the thickness combo is checked for Enabled.
        With m_form.Ucl420107H02P01V01_Value_02_031
            'カキトメセキュリティ種別・代引き種類　設定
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
    ''' データベース登録処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function InsertData() As Boolean
        ' Saves the screen as a new record. tempData is refreshed with argFlg 1 and stored by the
        ' base InsertData. When the piece count is 2 or more, UpdateT070WrkTblFwdDat must also
        ' succeed for the result to be True.
        Dim flg_cmp As Boolean = False

        GetData(tempData, 1)

        'データベース登録
        flg_cmp = InsertData(tempData)
        If DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            ' "And" is not short-circuiting, so UpdateT070WrkTblFwdDat runs even when the insert
            ' returned False.
            flg_cmp = flg_cmp And UpdateT070WrkTblFwdDat()
        End If
        ' yuso_kosu keeps the saved count as text for UpdateData's comparison. A count of 3 gives
        ' "3", and a count of 0 gives an empty string.
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If

        ' compareRow is retaken only after saving, so the saved state counts as unchanged for the
        ' next page change.
        GetData(compareRow, 2)

        Return flg_cmp

    End Function


    ''' <summary>
    ''' データベース修正処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function UpdateData() As Boolean
        ' When tempData's piece count differs from the yuso_kosu text, the user must confirm. The
        ' full record is then updated together with a merge of the work table, and Cancel returns
        ' False without saving. When the counts match, the record is updated under the key in
        ' stKeys.
        Dim flg_cmp As Boolean = False

        GetData(tempData, 1)

        ' This is a text comparison, so "3" and "03" differ, while an empty yuso_kosu matches only
        ' an empty count.
        If tempData.Head.yuso_kosu <> yuso_kosu Then
            If MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = _
                         DialogResult.OK Then

                'データベース登録
                flg_cmp = UpdateData(tempData)
                flg_cmp = flg_cmp And UpdateT070WrkTblFwdDatForMerge(tempData)
            Else
                Return False
            End If
        Else
            ' stKeys holds the key of the last page shown with SetPageData, so a template loaded
            ' since then is saved under that page's key.
            flg_cmp = UpdateData(stKeys.kanri_no, stKeys.meisai_no, stKeys.meisai_eda_no, tempData)
        End If
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString()
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If

        ' As in InsertData, the baseline is retaken after saving. It is also retaken when the
        ' update returned False, but not when the user cancelled.
        GetData(compareRow, 2)

        Return flg_cmp
    End Function

#End Region

    ''' <summary>
    ''' Created once with the service and never replaced. GetData refills its screen fields in
    ''' place, while the setters below write fee and JIS fields that the screen does not supply.
    ''' </summary>
    Private compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData

    ''' <summary>
    ''' 届先部　都道府県JISコードセッター
    ''' </summary>
    ''' <param name="jiscd"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setTodokeJisCd(ByVal jiscd As String)
        ' Stores the destination JIS code only in compareRow; the next GetData copies it into the
        ' record it builds.
        compareRow.Head.todoke_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' 依頼部　都道府県JISコードセッター
    ''' </summary>
    ''' <param name="jiscd"></param>
    ''' <remarks></remarks>
    Public Overrides Sub setGoiraiJisCd(ByVal jiscd As String)
        ' Called from both SetFormData overloads after the pickup zip lookup, with an empty string
        ' when the zip is not found.
        compareRow.Head.goirai_kokyaku_jis = jiscd
    End Sub

    ''' <summary>
    ''' 届先部　都道府県JISコード取得関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getTodokeJisCd() As String
        ' Nothing and empty both return String.Empty, so callers always receive a string.
        If String.IsNullOrEmpty(compareRow.Head.todoke_kokyaku_jis) Then
            Return String.Empty
        Else
            Return compareRow.Head.todoke_kokyaku_jis
        End If
    End Function

    ''' <summary>
    ''' 依頼部　都道府県JISコード取得関数
    ''' </summary>
    ''' <remarks></remarks>
    Public Function getGoiraiJisCd() As String
        If String.IsNullOrEmpty(compareRow.Head.goirai_kokyaku_jis) Then
            Return String.Empty
        Else
            Return compareRow.Head.goirai_kokyaku_jis
        End If
    End Function

    ''' <summary>
    ''' 料金計算結果をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResult(ByVal result As YubinUnchinResult)

        ' Fee results go to compareRow rather than tempData; they reach saved data only when
        ' GetData next copies them. The calculation's sikichi_jyuryo_amn is stored as
        ' shikii_jyuryo.
        compareRow.Head.unchin_amn = result.unchin_amn.ToString
        compareRow.Head.kihonryokin_amn = result.kihonryokin_amn.ToString
        compareRow.Head.warimashi_amn = result.warimashi_amn.ToString
        compareRow.Head.sokutatsushitei_amn = result.sokutatsushitei_amn.ToString
        compareRow.Head.waribiki_amn = result.waribiki_amn.ToString
        compareRow.Head.yuubinsyokei_amn = result.yuubinsyokei_amn.ToString
        compareRow.Head.kakitome_amn = result.kakitome_amn.ToString
        compareRow.Head.daibiki_hikikae_amn = result.daibiki_hikikae_amn.ToString

        compareRow.Head.sonota_amn = result.sonota_amn.ToString

        compareRow.Head.ryosyu_amn = result.ryosyu_amn.ToString
        ' All values are stored as ToString text, because the record's fields are strings.
        compareRow.Head.shikii_jyuryo = result.sikichi_jyuryo_amn.ToString
    End Sub

    ''' <summary>
    ''' 料金計算エラー時に金額をクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResultNG()

        ' Every fee field is reset to "0" text, including several that SetUnchinResult never
        ' writes, so a failed calculation leaves no earlier amounts to be saved.
        compareRow.Head.unchin_amn = "0"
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
        compareRow.Head.shikii_jyuryo = "0"

    End Sub

    ''' <summary>
    ''' Decides whether the pickup mail choice may be used. It is blocked when the selected
    ''' printer's Yobi5 code is "2". Without cash-on-delivery and with security option 0, it is also
    ''' blocked for types 2, 3 and 6, and for types 1, 5, 7 and 8 when their tracking-number stock
    ''' is empty. With no printer selected it stays allowed.
    ''' </summary>
    Public Sub SetPrintNoCheck()
        Dim blnEnabled As Boolean = True

        ''プリンタ予備５区分（制御対象の場合は「2」）
        Dim Yobi5 As String

        'プリンタが選択されている場合
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' A blank printer selection skips every test, so blnEnabled stays True and
            ' SetMailEnable decides.
            If DBHelper.GetString(.cmbPrint_no.SelectedValue).Trim() <> "" Then

                ''プリンタの予備５区分を取得
                Yobi5 = T070PrtLblCnfMst.GetYobi5Kbn(DBHelper.GetString(.cmbPrint_no.SelectedValue).Trim()).Trim()

                'プリンタが専用プリンタの場合制御
                If Yobi5 = "2" Then

                    ' A Yobi5 code of "2" blocks the mail choice whatever the mail type and
                    ' options are.
                    blnEnabled = False

                ' The mail-type tests apply only without cash-on-delivery and with security option
                ' 0; any other combination leaves the choice allowed.
                ElseIf .rdoDaibiki_sbt0.Checked AndAlso .rdoKakitome_security_sbt0.Checked Then
                    If .rdoYubin_sbt2.Checked OrElse .rdoYubin_sbt3.Checked OrElse .rdoYubin_sbt6.Checked Then
                        blnEnabled = False
                    ElseIf .rdoYubin_sbt1.Checked Then

                        ' Each of these types checks its own product code ("207", "206" or "208")
                        ' with identification "2"; an empty stock blocks the mail choice.
                        If Not Me.NoWakuFlg("2", "207") Then
                            blnEnabled = False
                        End If

                    ElseIf .rdoYubin_sbt5.Checked Then

                        If Not Me.NoWakuFlg("2", "206") Then
                            blnEnabled = False
                        End If

                    ElseIf .rdoYubin_sbt7.Checked OrElse .rdoYubin_sbt8.Checked Then

                        If Not Me.NoWakuFlg("2", "208") Then
                            blnEnabled = False
                        End If

                    End If

                End If

            End If

        End With

        With m_form.Ucl420107H02P01V01_Value_05_031
            ' When allowed, SetMailEnable applies the user setting again rather than simply
            ' enabling the options.
            If blnEnabled Then
                Me.SetMailEnable()
            Else
                ' When blocked, the options are disabled and option 0 is forced, so GetData stores
                ' goirai_todokemail_kbn "0".
                .lblGoirai_todokemail_kbn.Enabled = False
                .rdoGoirai_todokemail_kbn0.Enabled = False
                .rdoGoirai_todokemail_kbn1.Enabled = False
                If Not blnEnabled Then
                    .rdoGoirai_todokemail_kbn0.Checked = True
                    .rdoGoirai_todokemail_kbn1.Checked = False
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' 追跡番号枠の有無でEnable制御を行うための追加処理
    ''' </summary>
    ''' <param name="ShikibetsuCD"></param>
    ''' <param name="ShohinCD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NoWakuFlg(ByVal ShikibetsuCD As String, ByVal ShohinCD As String) As Boolean
        ' Returns True only when SelectRecord gives a row whose tsuiseki_no_kosu is above zero.
        ' Nothing, no rows or a zero count give False. YubinCheck repeats the same test inline for
        ' "2"/"105".
        Dim dtWaku As DataTable
        Dim blnEnabled As Boolean = False

        ' The stock is looked up by identification code and product code; only the first row
        ' returned is inspected.
        dtWaku = T070MemberTuisekiNoWaku.SelectRecord(ShikibetsuCD, ShohinCD)

        If Not dtWaku Is Nothing Then
            If dtWaku.Rows.Count > 0 Then
                If Utility.Core.ReplaceNullValueAsInteger(DBHelper.GetInt(dtWaku.Rows(0)("tsuiseki_no_kosu")), 0) > 0 Then
                    blnEnabled = True
                End If
            End If
        End If

        Return blnEnabled

    End Function

    ''' <summary>
    ''' 指定場所（コンビニ店舗）項目の制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShiteibasyoCheck()

        ' Two passes. The first enables or disables the designated-place controls by mail type 9
        ' and the checkbox. The second, with the box checked, also locks the time band and the
        ' post-office hold and runs AtsusaCheck; with the box unchecked, it unlocks the hold
        ' checkbox again.
        With m_form.Ucl420107H02P01V01_Value_08_021
            'コンビニ店舗区分の制御
            If m_form.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then        ' ★2014/01/14
                .lblShiteibasyo_Flg.Enabled = True
                .chkShiteibasyo_Flg.Enabled = True
                ' For type 9 security is forced to option 0 and its radios are locked, so no other
                ' security choice can accompany a designated place.
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked = True

                'セキュリティ制御
                m_form.Ucl420107H02P01V01_Value_02_031.lblKakitome_security_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Enabled = False
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = False

                'コンビニ店舗区分の制御
                If .chkShiteibasyo_Flg.Checked Then
                    .cmbShiteibasyo_kibou1.Enabled = True
                    .lblShiteibasyo_kibou1.Enabled = True

                    .cmbShiteibasyo_kibou2.Enabled = True
                    .lblShiteibasyo_kibou2.Enabled = True

                    .cmbShiteibasyo_chime.Enabled = True
                    .lblShiteibasyo_chime.Enabled = True
                    '******************************************************************* 
                    '初期選択
                    '******************************************************************* 
                    If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                        ' Selects the first checkpoint when none is selected, so a checked box
                        ' does not leave the checkpoint empty.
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

            ' At this point the box can only be checked if type 9 is selected, because the first
            ' pass unchecks it for every other type.
            If .chkShiteibasyo_Flg.Checked = True Then
                If m_form.Ucl420107H02P01V01_Value_02_031.rdoYubin_sbt9.Checked Then
                    .cmbShiteibasyo_kibou1.Enabled = True
                    .lblShiteibasyo_kibou1.Enabled = True

                    .cmbShiteibasyo_kibou2.Enabled = True
                    .lblShiteibasyo_kibou2.Enabled = True

                    .cmbShiteibasyo_chime.Enabled = True
                    .lblShiteibasyo_chime.Enabled = True
                    '******************************************************************* 
                    ' チェックポイント初期選択
                    '******************************************************************* 
                    If .cmbShiteibasyo_chime.SelectedIndex = -1 Then
                        .cmbShiteibasyo_chime.SelectedIndex = 0
                    End If
                    '配達指定
                    .cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                    ' A designated place leaves no time band, so GetData stores an empty band
                    ' code.
                    .cmbHaitatsushitei_zon_kbn.Enabled = False
                    .lblHaitatsushitei_zon_kbn.Enabled = False
                    '2017-07-25:IT検証環境_TR-332 START
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Checked = False
                    ' A checked designated place unchecks and locks the post-office hold. The
                    ' outer Else branch below unlocks it again.
                    m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = False
                    m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = False
                    '2017-07-25:IT検証環境_TR-332 END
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

                    m_form.Ucl420107H02P01V01_Value_02_031.lblKakitome_security_sbt.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt2.Enabled = True
                    m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = True
                End If

            Else
                ' Clearing only the checkpoint selection here keeps the other combos' values,
                ' which the first pass has already handled.
                .chkShiteibasyo_Flg.Checked = False
                .cmbShiteibasyo_kibou1.Enabled = False
                .lblShiteibasyo_kibou1.Enabled = False
                .cmbShiteibasyo_kibou2.Enabled = False
                .lblShiteibasyo_kibou2.Enabled = False
                .cmbShiteibasyo_chime.Enabled = False
                .lblShiteibasyo_chime.Enabled = False
                .cmbShiteibasyo_chime.SelectedIndex = -1
                '2017-07-25:IT検証環境_TR-332 START
                m_form.Ucl420107H02P01V01_Value_041.lblTodoke_kyokudome_kbn.Enabled = True
                ' The hold checkbox is unlocked whenever no designated place is checked, including
                ' for mail types other than 9.
                m_form.Ucl420107H02P01V01_Value_041.chkTodoke_kyokudome_kbn.Enabled = True
                '2017-07-25:IT検証環境_TR-332 END
            End If
        End With

    End Sub

    ''' <summary>
    ''' With the designated-place box checked, thickness "99" lets the user choose in the first
    ''' place combo. Any other thickness, empty included, fixes that combo to YUBIAN_SYOSEI and
    ''' locks it. Nothing changes when the box is unchecked.
    ''' </summary>
    Public Sub AtsusaCheck()
        Dim iwork As Object
        Dim sAtusa As String = ""
        iwork = m_form.Ucl420107H02P01V01_Value_07_031.cmbAtsusa_kbn.SelectedValue
        If iwork Is Nothing Then
            sAtusa = ""
        Else
            sAtusa = iwork.ToString().Trim()
        End If
        ' The thickness text is trimmed before comparing, so " 99" also counts as "99".
        If m_form.Ucl420107H02P01V01_Value_08_021.chkShiteibasyo_Flg.Checked Then
            If sAtusa = "99" Then
                m_form.Ucl420107H02P01V01_Value_08_021.cmbShiteibasyo_kibou1.Enabled = True
            Else
                ' The value is set before the combo is disabled, so GetData reads YUBIAN_SYOSEI as
                ' the convenience-store operator code.
                m_form.Ucl420107H02P01V01_Value_08_021.cmbShiteibasyo_kibou1.SelectedValue = YUBIAN_SYOSEI
                m_form.Ucl420107H02P01V01_Value_08_021.cmbShiteibasyo_kibou1.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' キー情報
    ''' </summary>
    Protected Structure stKey
        ''' <summary>
        ''' These hold the key of the record shown by SetPageData. They are set only by the
        ''' row-based SetFormData in mode "2" and used by UpdateData, and they are Nothing until a
        ''' page has been shown.
        ''' </summary>
        Public kanri_no As String
        Public meisai_no As String
        Public meisai_eda_no As String
    End Structure

End Class
