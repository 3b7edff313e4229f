' Moves one record between the database tables and this form's user controls, in both directions.
' SetPageData and SetTemplatePageData load a header row and its detail rows through SetFormData,
' then set which controls are enabled. GetData reads the form back into a T070DpcPlnTrxData
' record, and InsertData and UpdateData save that record. compareRow is a snapshot taken with
' GetData(..., 2) after every load and save. SetPageData compares a fresh read against it to catch
' unsaved edits. GetData copies its *_amn and JIS fields into every record it builds, so
' SetUnchinResult, SetUnchinResultNG and the JIS setters must write there.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection

''' <summary>
''' 420107H02P01V01の処理を行うクラスです
''' </summary>
''' <remarks></remarks>
Public Class Svc420107H02P01V01_6
    Inherits ServiceBase

    ''' <summary>
    ''' The form every method reads and writes. It is set once in the constructor and never
    ''' replaced, so one instance of this class serves exactly one form.
    ''' </summary>
    Private m_form As Frm420107H02P01V01_6
    ''' <summary>
    ''' Used only by SetPageData to call CompareRow between the snapshot and a fresh read of the
    ''' form.
    ''' </summary>
    Private T070DpcPlnTrxHerEntity As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

    ''' <summary>
    ''' Key of the record currently shown. SetFormData fills it only in mode "2" (a saved row).
    ''' UpdateData passes it to the keyed update when the count is unchanged.
    ''' </summary>
    Protected Structure stKey
        Dim kanri_no As String
        Dim meisai_no As String
        Dim meisai_eda_no As String
    End Structure
    ''' <summary>
    ''' Its fields stay Nothing until SetFormData runs in mode "2". A template load in mode "1"
    ''' leaves any earlier key in place.
    ''' </summary>
    Protected stKeys As New stKey

    ''' <summary>
    ''' Baseline snapshot of the form, refreshed by GetData(compareRow, 2) at the end of
    ''' SetPageData, InsertData and UpdateData. It also holds the *_amn and JIS fields that GetData
    ''' copies into every record it builds, so it serves as both the change-detection reference and
    ''' the store for computed amounts.
    ''' </summary>
    Private compareRow As New T070DpcPlnTrxHer.T070DpcPlnTrxData

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ。
    ''' </summary>
    ''' <param name="argForm">画面クラス</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal argForm As Frm420107H02P01V01_6)

        MyBase.New()
        m_form = argForm
        ' A new entity instance per service, used only for the row comparison.
        T070DpcPlnTrxHerEntity = New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

    End Sub
#End Region

    ''' <summary>
    ''' 画面のヘッダー部分を編集します
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub SetHeadData()
        ' Fills the two header labels: the login user from Heads and the form's constant name.
        With m_form
            .lblLogin_user_id.Text = Heads.login_user_id
            .lblProNm.Text = Frm420107H02P01V01_6.FORM_NM
        End With
    End Sub

    ''' <summary>
    ''' テンプレートのデータを各コントロールにセットする
    ''' </summary>
    ''' <param name="fnc">Fnc420107H02P01V01_6</param>
    ''' <param name="argProcessMode">処理モード方法</param>
    ''' <remarks></remarks>
    Public Sub SetTemplatePageData(ByVal fnc As Fnc420107H02P01V01_6, ByVal argProcessMode As Integer)
        ' SelectedValue must not be Nothing here, because ToString on Nothing raises a
        ' NullReferenceException. The same key selects both the head and the detail rows.
        Dim dtHead = EntTemplate.SelectTemplateHeadData(m_form.cmbTemplate.SelectedValue.ToString)
        Dim dtDetail = EntTemplate.SelectTemplateDetailData(m_form.cmbTemplate.SelectedValue.ToString)
        ' Fills the form only when the template has a head row. Mode "1" leaves stKeys untouched,
        ' replaces a blank honorific with "0", and may auto-pick print_no in SetFormData.
        If dtHead.Rows.Count > 0 Then
            SetFormData(dtHead, dtDetail, "1")
        End If

        ' The display settings for the selected template are applied even when the template had no
        ' head row, so the enabled state still follows the combo.
        SetTemplateSetting(DBHelper.GetString(m_form.cmbTemplate.SelectedValue))

        ' ClearHeadData runs after the fill. In mode 1 the template's header values are loaded and
        ' then discarded, while the detail areas keep them.
        If argProcessMode = 1 Then
            ClearHeadData(m_form)
        End If

        ' The counts come from tempData.Head as it currently stands. This method does not call
        ' GetData(tempData, ...) first, so they reflect the last time tempData was filled.
        fnc.SetLoginButton(DBHelper.GetInt(tempData.Head.yuso_kosu), DBHelper.GetInt(tempData.Head.yuso_kosu_eda_no))

        '受付日時
        m_form.Ucl420107H02P01V01_Value_01_021.txtUketsuke_ymd.Text = DateTime.Now.ToString("yyyy/MM/dd")

    End Sub

    ''' <summary>
    ''' Svc420107H02P01V01から呼ばれる。（NextPage）
    ''' </summary>
    ''' <param name="fnc">Fnc420107H02P01V01_6</param>
    ''' <param name="NowPage">戻る価の場合のテンプレート番号</param>
    ''' <param name="type">1:Preview 2:NextProcess</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_6, ByVal NowPage As Integer, ByVal type As String) As Boolean
        ' Convenience overload. It throws away the changeFormFlag result and passes
        ' LoginAndNextFlg as False, so with type "2" the unsaved-changes prompt always applies.
        Dim changeFormFlag As Boolean = False
        Return Me.SetPageData(fnc, NowPage, type, changeFormFlag, False)
    End Function

    ''' <summary>
    ''' Template Page Data Set
    ''' </summary>
    ''' <param name="fnc">Fnc</param>
    ''' <param name="NowPage">Recode Count</param>
    ''' <param name="type">1=Preview 2=NextData</param>
    ''' <param name="changeFormFlag"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetPageData(ByVal fnc As Fnc420107H02P01V01_6, ByVal NowPage As Integer, ByVal type As String, ByRef changeFormFlag As Boolean, LoginAndNextFlg As Boolean) As Boolean
        Dim RecodeCnt As Integer

        Dim dtHead As DataTable
        Dim dtDetail As DataTable
        Dim drHead As DataRow
        Dim template As String
        ' A fresh read of the current form, built only to compare against compareRow before
        ' anything is overwritten.
        Dim T070DpcPlnTrxData As New T070DpcPlnTrxHer.T070DpcPlnTrxData()

        ' Get DB Data
        GetData(T070DpcPlnTrxData, 2)

        Dim dlgRes As DialogResult
        ' The check runs only when moving to the next record (type "2") and not during the
        ' login-and-next flow. When CompareRow returns False the user is asked first. Cancel
        ' returns False with the form untouched, and OK continues and discards the edits. The
        ' plain And evaluates both operands.
        If (type = "2" And Not LoginAndNextFlg) Then
            If Not T070DpcPlnTrxHerEntity.CompareRow(compareRow, T070DpcPlnTrxData) Then
                dlgRes = MessageBox.Show(MessageManger.GetMessage("I0742010007"), _
                    "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                If dlgRes = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End If
        End If

        ' Get T070DpcPlnTrxHerDataset
        dtHead = EntTemplate.SelectHeadData(SystemContext.MachineId, NowPage)

        ' No saved row at NowPage gives False. By then the user may already have confirmed
        ' discarding edits, and the form is left as it was.
        If dtHead.Rows.Count <= 0 Then
            Return False
        Else
            drHead = dtHead.Rows(0)
        End If

        ' The detail rows are keyed by the header's kanri_no, not by NowPage.
        dtDetail = EntTemplate.SelectDetailData(DBHelper.GetString(drHead("kanri_no")))

        ' template_no is captured before SetFormData, because SetFormData does not touch the
        ' template combo.
        template = DBHelper.GetString(drHead("template_no"))
        ' AndAlso keeps ChangeForm from being called for type "1". When ChangeForm returns True,
        ' this method stops before loading anything and reports success with changeFormFlag set,
        ' so the caller knows another form took over.
        If (type = "2" AndAlso Me.ChangeForm(YUBIAN_SYUKASAKI_SYOSEI, DBHelper.GetString(drHead("input_kbn")), m_form, NowPage)) Then
            changeFormFlag = True
            Return True
        End If

        ' Mode "2" stores the row's keys into stKeys and takes the stored honorific codes exactly
        ' as saved.
        SetFormData(dtHead, dtDetail, "2")

        '画面の項目にセットされたテンプレート名の一時データを取得する(QC#21251)
        Dim templateData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' GetTemplateData runs GetData(tempData, 1) after SetFormData, so tempData now mirrors the
        ' freshly loaded controls before the amount area's SetView receives it.
        templateData = GetTemplateData()
        m_form.Ucl420107H02P01V01_Value_031.SetView(templateData)

        ' A blank template_no selects index 0. This needs at least one item in the combo,
        ' otherwise setting SelectedIndex raises an exception.
        If template <> "" Then
            m_form.cmbTemplate.SelectedValue = template
        Else
            m_form.cmbTemplate.SelectedIndex = 0
        End If

        ' The settings run after the combo is set, so the enabled state matches the record's
        ' template rather than the previous selection.
        SetTemplateSetting(template)

        '取集担当者コードが無いため、非活性化
        With m_form.Ucl420107H02P01V01_Value_141
            ' Disabled on every load through this path. SetTodokeGroup exits early afterwards
            ' because txtTodoke_group_cd is disabled.
            .lblTodoke_group_cd.Enabled = False
            .lblTodoke_group_nm.Enabled = False
            .txtTodoke_group_cd.Enabled = False
            .btnTodoke_group_cd.Enabled = False
        End With

        ' Template Data Set
        SetTempData(dtHead, dtDetail)

        '登録データ件数取得
        RecodeCnt = EntTemplate.SelectDataCnt(SystemContext.MachineId)

        '前後ボタンの制御を行う
        fnc.SetNavigationStatus(RecodeCnt, NowPage)

        ' The three-argument overload that shows the record position, separate from the
        ' parameterless SetHeadData above.
        SetHeadData(m_form, RecodeCnt, NowPage)

        ' The order matters. MotochakuCheck sets the daibiki amount area from the loaded daibiki
        ' radio. YubinCheck then applies the yubin_sbt restrictions, which can force daibiki_sbt0
        ' and kakitome_security_sbt0. SetMailEnable runs last and can override the mail radios
        ' that SetFormData loaded.
        MotochakuCheck()
        YubinCheck()
        SetMailEnable()

        '郵送個数を除く配送先・受取人のエリアをEnable
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(False)
        'セット商品エリア（×ボタンも含む）をEnable
        SetSetShohin()

        '郵送個数
        yuso_kosu = tempData.Head.yuso_kosu.Trim

        '郵送個数を除く配送先・受取人のエリアをEnable
        m_form.Ucl420107H02P01V01_Value_041.SetControlsEnable(True)
        '極停・留確ボタンのロジック
        m_form.Ucl420107H02P01V01_Value_041.CheckKyokudome()

        ' Looks up the saved template configuration for this head's member, PC and user under
        ' YUPACK_KANYI. Exactly one of BtnTplSet and BtnTplClr ends up enabled: Clear when a row
        ' exists, Set when none does.
        Dim dt As DataTable = T070DTplCnf.FindByPrimaryKey(tempData.Head.com_member_id, tempData.Head.com_pc_id, tempData.Head.login_user_id, YUPACK_KANYI)
        If dt.Rows.Count > 0 Then
            m_form.BtnTplSet.Enabled = False
            m_form.BtnTplClr.Enabled = True
        Else
            m_form.BtnTplClr.Enabled = False
            m_form.BtnTplSet.Enabled = True
        End If

        '画面クラス画保持データを更新
        Me.GetData(Me.compareRow, 2)

        Return True
    End Function

    ''' <summary> データセット </summary>
    ''' <param name="dtHead">T070DpcPlnTrxHer</param>
    ''' <param name="dtDetail">T070DpcPlnTrxBDw</param>
    ''' <param name="ProcessMode"></param>
    ''' <remarks></remarks>
    Private Sub SetFormData(ByVal dtHead As DataTable, ByVal dtDetail As DataTable, ByVal ProcessMode As String)
        ' dtHead must contain at least one row, because Rows(0) throws otherwise. Both callers
        ' check Rows.Count before calling.
        Dim drHead As DataRow
        drHead = dtHead.Rows(0)

        ' Only a saved row (mode "2") updates the key. A template (mode "1") keeps the key of the
        ' last saved record.
        If ProcessMode = "2" Then
            stKeys.kanri_no = DBHelper.GetString(drHead("kanri_no"))
            stKeys.meisai_no = DBHelper.GetString(drHead("meisai_no"))
            stKeys.meisai_eda_no = DBHelper.GetString(drHead("meisai_eda_no"))
        End If

        '差出人
        With m_form.Ucl420107H02P01V01_Value_101
            ' Builds the combo value "member,pc,user" from the trimmed parts, e.g. "A1 ", "P2",
            ' "U3" become "A1,P2,U3". GetData splits this back on commas, so all three parts are
            ' required.
            .cmbMoto_commember_id.SelectedValue = Utility.Core.ReplaceNullValueAsString(drHead("moto_commember_id"), "").Trim + _
                                                  "," + _
                                                  Utility.Core.ReplaceNullValueAsString(drHead("moto_pc_id"), "").Trim + _
                                                  "," + _
                                                  Utility.Core.ReplaceNullValueAsString(drHead("moto_login_user_id"), "").Trim
        End With

        '配達先
        With m_form.Ucl420107H02P01V01_Value_11_011
            ' The ids keep their padding: GetMemberUserList builds VALUE_MEMBER from the padded columns.
            .cmbSaki_com_member_id.SelectedValue = Utility.Core.ReplaceNullValueAsString(drHead("saki_com_member_id"), "") + _
                                                    "," + _
                                                   Utility.Core.ReplaceNullValueAsString(drHead("saki_com_pc_id"), "") + _
                                                    "," + _
                                                   Utility.Core.ReplaceNullValueAsString(drHead("saki_login_user_id"), "")

            ' Only "1" checks the box, and any other value, including empty, leaves it unchecked.
            ' GetData writes "2" for unchecked, so a stored "0" returns as "2" after a save.
            If DBHelper.GetString(drHead("syuka_kibou_kbn")) = "1" Then
                .chkSyuka_kibou_kbn.Checked = True
            Else
                .chkSyuka_kibou_kbn.Checked = False
            End If

            .txtSyuka_ymd.Text = DBHelper.GetString(drHead("syuka_ymd"))

            ' A value equal to YUPACK_KANYI selects rdo1 and everything else selects rdo2. GetData
            ' maps rdo2 back to YUBIAN_KANYI, so any other stored value round-trips as
            ' YUBIAN_KANYI.
            If DBHelper.GetString(drHead("syuka_zon_kbn")) = YUPACK_KANYI Then
                .rdoSyuka_zon_kbn1.Checked = True
            Else
                .rdoSyuka_zon_kbn2.Checked = True
            End If
        End With

        '受付
        With m_form.Ucl420107H02P01V01_Value_01_021

            ' The stored value is read as an integer and laid out with digit placeholders, e.g.
            ' 12345678 becomes "1234/56/78". A value of 0 gives "//", because # emits nothing for
            ' zero.
            .txtUketsuke_ymd.Text = DBHelper.GetInt(drHead("uketsuke_ymd")).ToString("####/##/##")
            .txtHaisoyoteidd_ymd.Text = DBHelper.GetString(drHead("haisoyoteidd_ymd"))
            ' Same two-way mapping as syuka_zon_kbn: YUPACK_KANYI selects rdo1 and anything else
            ' selects rdo2.
            If DBHelper.GetString(drHead("haisoyoteitime_kbn")) = YUPACK_KANYI Then
                .rdoHaisoyoteitime_kbn1.Checked = True
            Else
                .rdoHaisoyoteitime_kbn2.Checked = True
            End If
            ' Only okyakusama_kanri_no is trimmed on load. The order and tracking numbers are
            ' shown exactly as stored.
            .txtOkyakusama_kanri_no.Text = DBHelper.GetString(drHead("okyakusama_kanri_no")).Trim
            .txtJyuchu_no.Text = DBHelper.GetString(drHead("jyuchu_no"))
            .txtTsuiseki_no.Text = DBHelper.GetString(drHead("tsuiseki_no"))
        End With

        '退避データ
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' Each listed value checks its radio. A value outside 1, 2, 3, 5, 6, 7, 8 (or empty)
            ' checks none, so the radio selected from an earlier record stays on.
            If DBHelper.GetString(drHead("yubin_sbt")) = "1" Then .rdoYubin_sbt1.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "2" Then .rdoYubin_sbt2.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "3" Then .rdoYubin_sbt3.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "5" Then .rdoYubin_sbt5.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "6" Then .rdoYubin_sbt6.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "7" Then .rdoYubin_sbt7.Checked = True
            If DBHelper.GetString(drHead("yubin_sbt")) = "8" Then .rdoYubin_sbt8.Checked = True
            ' "0" selects rdoDaibiki_sbt0, and anything else, including empty, selects
            ' rdoDaibiki_sbt1.
            If DBHelper.GetString(drHead("daibiki_sbt")) = "0" Then
                .rdoDaibiki_sbt0.Checked = True
            Else
                .rdoDaibiki_sbt1.Checked = True
            End If
            ' Only 0 to 3 are mapped. Any other value leaves the previous selection in place.
            If DBHelper.GetString(drHead("kakitome_security_sbt")) = "0" Then .rdoKakitome_security_sbt0.Checked = True
            If DBHelper.GetString(drHead("kakitome_security_sbt")) = "1" Then .rdoKakitome_security_sbt1.Checked = True
            If DBHelper.GetString(drHead("kakitome_security_sbt")) = "2" Then .rdoKakitome_security_sbt2.Checked = True
            If DBHelper.GetString(drHead("kakitome_security_sbt")) = "3" Then .rdoKakitome_security_sbt3.Checked = True
            .txtSongaiyosyo_amn.Text = DBHelper.GetString(drHead("songaiyosyo_amn"))
        End With

        '金額関連
        With m_form.Ucl420107H02P01V01_Value_031
            ' The two text boxes receive raw strings. The other three amounts are stored on the
            ' control as decimals and shown with "#,##0", e.g. 1234567 becomes "1,234,567".
            .txtDaibiki_shinadai_kingaku.Text = DBHelper.GetString(drHead("daibiki_shinadai_kingaku"))
            .txtDaibiki_shinashohizei_kingaku.Text = DBHelper.GetString(drHead("daibiki_shinashohizei_kingaku"))
            .daibiki_shinakazei_kingaku = DBHelper.GetDecimal(drHead("daibiki_shinakazei_kingaku"))
            .daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(drHead("daibiki_shinainshizei_kingaku"))
            .lblDaibiki_shinainshizei_kingaku.Text = DBHelper.GetDecimal(drHead("daibiki_shinainshizei_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_kingaku = DBHelper.GetDecimal(drHead("daibiki_shinasokin_kingaku"))
            .lblDaibiki_shinasokin_kingaku.Text = DBHelper.GetDecimal(drHead("daibiki_shinasokin_kingaku")).ToString("#,##0")
            .daibiki_shinasokin_amn = DBHelper.GetDecimal(drHead("daibiki_shinasokin_amn"))
            .lblDaibiki_shinasokin_amn.Text = DBHelper.GetDecimal(drHead("daibiki_shinasokin_amn")).ToString("#,##0")
        End With

        '取集担当者コード情報
        With m_form.Ucl420107H02P01V01_Value_141
            .txtTodoke_group_cd.Text = DBHelper.GetString(drHead("todoke_group_cd"))
            ' The name is looked up from the code just written, so an unknown code shows whatever
            ' GetTodokeGroupNm returns for it.
            .lblTodoke_group_nm.Text = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpDlivryPlcMst.GetTodokeGroupNm(.txtTodoke_group_cd.Text)
        End With

        '配達先・受取人
        With m_form.Ucl420107H02P01V01_Value_041
            .txtTodoke_kokyaku_zip.Text = DBHelper.GetString(drHead("todoke_kokyaku_zip"))

            ' The zip is looked up through the control's Value. On a hit, the barcode label joins
            ' the three parts with "-", while shiwake_no joins them with nothing between: parts
            ' "12", "345", "6" give "12-345-6" and "123456".
            Dim dt As DataTable = T021SortNo.FindByPrimaryKey(.txtTodoke_kokyaku_zip.Value.ToString)
            If dt.Rows.Count > 0 Then
                .lblShiwake_no_barcode.Text = dt.Rows(0).Item("SrtNumTmnNum").ToString & "-" + _
                                              dt.Rows(0).Item("SrtNumDlvStoNum").ToString & "-" + _
                                              dt.Rows(0).Item("SrtNumDlvStoSrt").ToString
                .lblHaitatsuten_nm.Text = dt.Rows(0).Item("OfficeName").ToString
                .shiwake_no = dt.Rows(0).Item("SrtNumTmnNum").ToString + dt.Rows(0).Item("SrtNumDlvStoNum").ToString + dt.Rows(0).Item("SrtNumDlvStoSrt").ToString
                .haiten_cd = dt.Rows(0).Item("DlvOBsCod").ToString
            Else
                ' On a miss all four fields are cleared, so the sort values of the previous record
                ' do not reach GetData.
                .lblShiwake_no_barcode.Text = String.Empty
                .lblHaitatsuten_nm.Text = String.Empty

                .shiwake_no = String.Empty
                .haiten_cd = String.Empty
            End If

            .txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(drHead("todoke_kokyaku_adr1"))
            .txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(drHead("todoke_kokyaku_adr2"))
            .txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(drHead("todoke_kokyaku_adr3"))
            .txtTodoke_kokyaku1_nm.Text = DBHelper.GetString(drHead("todoke_kokyaku1_nm"))
            .txtTodoke_kokyaku2_nm.Text = DBHelper.GetString(drHead("todoke_kokyaku2_nm"))
            ' Mode "1" replaces a blank or space-only honorific with "0". Mode "2" assigns the
            ' stored value even when it is blank.
            If ProcessMode = "1" Then
                If DBHelper.GetString(drHead("todoke_keisho_kbn")).Trim = "" Then
                    .cmbTodoke_keisho_kbn.SelectedValue = "0"
                Else
                    .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(drHead("todoke_keisho_kbn"))
                End If

            Else
                .cmbTodoke_keisho_kbn.SelectedValue = DBHelper.GetString(drHead("todoke_keisho_kbn"))
            End If
            .txtTodoke_kokyaku_key_cd.Text = DBHelper.GetString(drHead("todoke_kokyaku_key_cd"))
            .txtTodoke_kokyaku_tel.Text = DBHelper.GetString(drHead("todoke_kokyaku_tel"))
            .txtTodoke_mail1_adr.Text = DBHelper.GetString(drHead("todoke_mail1_adr"))
            ' Only "1" checks the box. GetData writes "1" or "0" back.
            If DBHelper.GetString(drHead("todoke_kyokudome_kbn")) = "1" Then
                .chkTodoke_kyokudome_kbn.Checked = True
            Else
                .chkTodoke_kyokudome_kbn.Checked = False
            End If
            ' The text box receives the stored shiten_nm, while the zip and address go to
            ' properties. GetData reverses the same mapping, reading shiten_nm from this text box.
            .txtTodoke_kyokudome_zip.Text = DBHelper.GetString(drHead("todoke_kyokudome_shiten_nm"))
            .todoke_kyokudome_adr = DBHelper.GetString(drHead("todoke_kyokudome_adr"))
            .todoke_kyokudome_zip = DBHelper.GetString(drHead("todoke_kyokudome_zip"))

            ' A non-empty address is wrapped in parentheses, e.g. "X" becomes "(X)". An empty or
            ' Nothing address clears the label.
            Dim dlv_adr As String = DBHelper.GetString(drHead("todoke_kyokudome_adr"))
            If (Not String.IsNullOrEmpty(dlv_adr)) Then
                .lblTodoke_kyokudome.Text = String.Format("({0})", dlv_adr)
            Else
                .lblTodoke_kyokudome.Text = String.Empty
            End If

            ' Each mail radio pair is set from "1" or otherwise. SetMailEnable can later force the
            ' 0 radio when the user master disables that option.
            If DBHelper.GetString(drHead("todoke_kyokudomemail_kbn")) = "1" Then
                .rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If

            If DBHelper.GetString(drHead("todoke_haitatsumail_kbn")) = "1" Then
                .rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_haitatsumail_kbn0.Checked = True
            End If
            If DBHelper.GetString(drHead("todoke_saihaitatsumail_kbn")) = "1" Then
                .rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If

        End With

        '依頼主
        With m_form.Ucl420107H02P01V01_Value_05_031
            ' Only "1" checks the box. GetData writes "1" or "0".
            If DBHelper.GetString(drHead("goirai_riyo_doitsu_kbn")) = "1" Then
                .chkGoirai_riyo_doitsu_kbn.Checked = True
            Else
                .chkGoirai_riyo_doitsu_kbn.Checked = False
            End If
            .txtGoirai_kokyaku_zip.Text = DBHelper.GetString(drHead("goirai_kokyaku_zip"))
            .txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(drHead("goirai_kokyaku_adr1"))
            .txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(drHead("goirai_kokyaku_adr2"))
            .txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(drHead("goirai_kokyaku_adr3"))
            .txtGoirai_kokyaku1_nm.Text = DBHelper.GetString(drHead("goirai_kokyaku1_nm"))
            .txtGoirai_kokyaku2_nm.Text = DBHelper.GetString(drHead("goirai_kokyaku2_nm"))

            ' The masked zip is stripped of "-" and "_" before the lookup. setGoiraiJisCd writes
            ' into compareRow, so loading a record also sets the JIS code that GetData copies into
            ' later records. A miss stores an empty string.
            Dim val As String = .txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
            Dim dt As DataTable = T021SortNo.FindByPrimaryKey(val)
            If dt.Rows.Count > 0 Then
                setGoiraiJisCd(dt.Rows(0).Item("JISCD").ToString)
            Else
                setGoiraiJisCd(String.Empty)
            End If

            ' Same rule as the recipient honorific: mode "1" defaults a blank value to "0".
            If ProcessMode = "1" Then
                If DBHelper.GetString(drHead("goirai_keisho_kbn")).Trim = "" Then
                    .cmbGoirai_keisho_kbn.SelectedValue = "0"
                Else
                    .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(drHead("goirai_keisho_kbn"))
                End If
            Else
                .cmbGoirai_keisho_kbn.SelectedValue = DBHelper.GetString(drHead("goirai_keisho_kbn"))
            End If

            .txtGoirai_kokyaku_key_cd.Text = DBHelper.GetString(drHead("goirai_kokyaku_key_cd"))
            .txtGoirai_kokyaku_tel.Text = DBHelper.GetString(drHead("goirai_kokyaku_tel"))
            .txtGoirai_mail1_adr.Text = DBHelper.GetString(drHead("goirai_mail1_adr"))
            ' "0" selects rdo0 and anything else, including empty, selects rdo1, which is the
            ' opposite default to the recipient mail radios.
            If DBHelper.GetString(drHead("goirai_todokemail_kbn")) = "0" Then
                .rdoGoirai_todokemail_kbn0.Checked = True
            Else
                .rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End With

        '記事
        With m_form.Ucl420107H02P01V01_Value_061
            .txtKiji1_nm.Text = DBHelper.GetString(drHead("kiji1_nm"))
            .txtKiji2_nm.Text = DBHelper.GetString(drHead("kiji2_nm"))
        End With

        'セット商品
        With m_form.Ucl420107H02P01V01_Value_151
            .txtSetshohin_cd.Text = DBHelper.GetString(drHead("setshohin_cd"))
            .lblSetshohin_nm.Text = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
            .cmbSetshohin_kbn.SelectedValue = DBHelper.GetString(drHead("setshohin_kbn"))     'セット商品区分
        End With

        '商品一覧
        With m_form.Ucl420107H02P01V01_Value_07_031
            ' Only the first detail row is shown, and further rows are not displayed. With no
            ' detail rows the list control keeps its previous properties.
            If dtDetail.Rows.Count > 0 Then
                .shohin_cd = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_cd"))
                .shohin_nm = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_nm"))
                .shohin_suryo = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_suryo"))
                .shohin_jyuryo = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_jyuryo"))
                .shohin_tanka = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_tanka"))
                .shohin_kingaku = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_kingaku"))

                '2012/10/03 品名も表示(QC:#8441)
                .txtShohin_nm.Text = DBHelper.GetString(dtDetail.Rows(0).Item("shohin_nm"))
            End If
            ' The weight total comes from the head row, not from the detail rows.
            .txtShohin_jyuryo_amn.Text = DBHelper.GetString(drHead("shohin_jyuryo_amn"))
        End With

        '配達指定
        With m_form.Ucl420107H02P01V01_Value_08_021
            ' Only "1" checks the box. GetData can write "1", "3" or "0", depending on the check
            ' box and whether the date box is enabled.
            If DBHelper.GetString(drHead("haitatsushitei_sbt")) = "1" Then
                .chkHaitatsushitei_sbt.Checked = True
            Else
                .chkHaitatsushitei_sbt.Checked = False
            End If
            .txtHaitatsushitei_ymd.Text = DBHelper.GetString(drHead("haitatsushitei_ymd"))
            .cmbHaitatsushitei_zon_kbn.SelectedValue = DBHelper.GetString(drHead("haitatsushitei_zon_kbn"))
        End With

        ' The amounts are only displayed here. GetData takes its *_amn fields from compareRow, not
        ' from these labels or from this row.
        With m_form.Ucl420107H02P01V01_Value_09_011
            Dim unchin_amn As Long
            Dim ryokin_unchin_amt As Long   '料金＋運賃
            Dim tokushu_ryokin_amt As Long  '特殊料金合計
            Dim unchin_toal_amt As Long '運賃合計
            Dim kakitome_amn As Long
            Dim daibiki_hikikae_amn As Long
            Dim kihonryokin_amn As Long
            Dim warimashi_amn As Long
            Dim sokutatsushitei_amn As Long
            Dim waribiki_amn As Long
            Dim yuubinsyokei_amn As Long
            Dim sonota_amn As Long
            Dim ryosyu_amn As Long

            unchin_amn = DBHelper.GetLong(drHead("unchin_amn"))
            kihonryokin_amn = DBHelper.GetLong(drHead("kihonryokin_amn"))
            warimashi_amn = DBHelper.GetLong(drHead("warimashi_amn"))
            sokutatsushitei_amn = DBHelper.GetLong(drHead("sokutatsushitei_amn"))
            waribiki_amn = DBHelper.GetLong(drHead("waribiki_amn"))
            yuubinsyokei_amn = DBHelper.GetLong(drHead("yuubinsyokei_amn"))
            kakitome_amn = DBHelper.GetLong(drHead("kakitome_amn"))
            daibiki_hikikae_amn = DBHelper.GetLong(drHead("daibiki_hikikae_amn"))
            sonota_amn = DBHelper.GetLong(drHead("sonota_amn"))
            ryosyu_amn = DBHelper.GetLong(drHead("ryosyu_amn"))

            '料金＋運賃
            ryokin_unchin_amt = kihonryokin_amn

            '特殊料金合計＝（割増＋書留＋代引－割引）
            tokushu_ryokin_amt = warimashi_amn + kakitome_amn + daibiki_hikikae_amn - waribiki_amn
            '運賃合計
            unchin_toal_amt = ryosyu_amn

            ' "#,##0" keeps at least one digit, so a zero amount shows "0" and a negative middle
            ' figure shows with a minus sign.
            .ryokin_unchin_amt.Text = ryokin_unchin_amt.ToString("#,##0")
            .tokushu_ryokin_amt.Text = tokushu_ryokin_amt.ToString("#,##0")
            .unchin_total_amt.Text = unchin_toal_amt.ToString("#,##0")

        End With


        With m_form.Ucl420107H02P01V01_Value_161
            ' The ten free remarks are copied one to one and written back the same way in GetData.
            .txtFree_biko01.Text = DBHelper.GetString(drHead("free_biko01"))
            .txtFree_biko02.Text = DBHelper.GetString(drHead("free_biko02"))
            .txtFree_biko03.Text = DBHelper.GetString(drHead("free_biko03"))
            .txtFree_biko04.Text = DBHelper.GetString(drHead("free_biko04"))
            .txtFree_biko05.Text = DBHelper.GetString(drHead("free_biko05"))
            .txtFree_biko06.Text = DBHelper.GetString(drHead("free_biko06"))
            .txtFree_biko07.Text = DBHelper.GetString(drHead("free_biko07"))
            .txtFree_biko08.Text = DBHelper.GetString(drHead("free_biko08"))
            .txtFree_biko09.Text = DBHelper.GetString(drHead("free_biko09"))
            .txtFree_biko10.Text = DBHelper.GetString(drHead("free_biko10"))
        End With

        ''交付契約ナンバー
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' A blank print_no is handled by mode. Mode "2" assigns the blank value. Mode "1"
            ' auto-selects index 1, but only when nothing or the first entry is selected, the
            ' combo has exactly two items and is enabled. A non-blank value is selected directly.
            If DBHelper.GetString(drHead("print_no")).Trim.Equals(String.Empty) Then
                If ProcessMode = "2" Then
                    .cmbPrint_no.SelectedValue = DBHelper.GetString(drHead("print_no")).Trim
                Else
                    If .cmbPrint_no.SelectedIndex <= 0 _
                        And .cmbPrint_no.Items.Count = 2 _
                        And .cmbPrint_no.Enabled = True Then
                        .cmbPrint_no.SelectedIndex = 1
                    End If
                End If
            Else
                .cmbPrint_no.SelectedValue = DBHelper.GetString(drHead("print_no")).Trim
            End If
        End With

        '送達日数の算出
        Dim today As DateTime = DateTime.Now
        ' calculateSoutatsuDate receives the head rows, today and an empty yubin_no. When it
        ' returns True, the label shows the date in today and yubin_no as they stand after the
        ' call. On False the label keeps its previous text.
        Dim yubin_no As String = String.Empty
        If _
            calculateSoutatsuDate( _
                dtHead, _
                today, _
                yubin_no _
           ) Then

            m_form.Ucl420107H02P01V01_Value_08_021.LabelEx2.Text = String.Format("{0:yyyy/MM/dd} {1}", today, yubin_no)

        End If

    End Sub

    ''' <summary>
    ''' テンプレートの設定情報によりコントロールの表示制御を行ないます。
    ''' </summary>
    ''' <param name="tpl_id"></param>
    ''' <remarks></remarks>
    Private Sub SetTemplateSetting(ByVal tpl_id As String)
        ' A template with no setting rows changes nothing, so the enabled state from the previous
        ' template remains. The group table is built and applied before the per-control enabling.
        Dim dtSetting As DataTable = EntTemplate.SelectSettingData(tpl_id)
        If dtSetting.Rows.Count > 0 Then
            SetGroupPlus(m_form.Controls, InitGroupPlusTable(dtSetting))
            SetControlEnable(m_form.Controls, dtSetting)
        End If
        Return
    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearView()
        ' The generic clear over all form controls runs first. The controls that have their own
        ' ClearView are then cleared explicitly, and the two Last*_key_cd trackers and
        ' deDaibiki_shinadai_kingaku are reset.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_07_031.ClearView()
        m_form.LastTodoke_kokyaku_key_cd = String.Empty
        m_form.LastGoirai_kokyaku_key_cd = String.Empty
        m_form.Ucl420107H02P01V01_Value_031.deDaibiki_shinadai_kingaku = 0
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub ClearContinuousView()
        ' As in SetTemplatePageData, a Nothing SelectedValue raises a NullReferenceException here.
        ' Only fields allowed by the template's setting rows are cleared, and nothing is cleared
        ' when there are no rows.
        Dim dtSetting As DataTable = EntTemplate.SelectSettingData(m_form.cmbTemplate.SelectedValue.ToString)
        If dtSetting.Rows.Count > 0 Then
            ClearContinuousView(m_form.Controls, dtSetting)
        End If
        '交付契約ナンバー
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' Same auto-selection as SetFormData mode "1": with exactly two enabled entries and
            ' nothing or the first entry selected, the second entry is picked.
            If .cmbPrint_no.SelectedIndex <= 0 _
                 And .cmbPrint_no.Items.Count = 2 _
                And .cmbPrint_no.Enabled = True Then
                .cmbPrint_no.SelectedIndex = 1
            End If
        End With
        '取集担当者コード
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        'セット商品
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
    End Sub

    ''' <summary>
    ''' 画面クリア2
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearLoginView()
        ' Like ClearView, but the Last*_key_cd trackers and deDaibiki_shinadai_kingaku keep their
        ' values.
        ClearView(m_form.Controls)
        m_form.Ucl420107H02P01V01_Value_07_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_031.ClearView()
        m_form.Ucl420107H02P01V01_Value_141.ClearView()
        m_form.Ucl420107H02P01V01_Value_151.ClearView()
    End Sub

    ''' <summary>
    ''' 画面よりテーブル件にデータを取得
    ''' </summary>
    ''' <param name="T070DpcPlnTrxData">T070DpcPlnTrxHerEntity.T070DpcPlnTrxData</param>
    ''' <param name="argFlg">1:Add or Update のときを想定 それ以外:印刷No 算出のため呼ばれる</param>
    ''' <remarks></remarks>
    Private Sub GetData(ByRef T070DpcPlnTrxData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argFlg As Integer)
        ' The detail list is replaced on each call, so repeated reads into the same record do not
        ' pile up rows. Head fields this method never assigns, such as yuso_kosu or shikii_jyuryo,
        ' keep whatever the record already held.
        T070DpcPlnTrxData.Detail = New ArrayList

        ' Every record built here is tagged "6". SetPageData passes a loaded row's input_kbn to
        ' ChangeForm to decide whether another form should take over.
        T070DpcPlnTrxData.Head.input_kbn = "6"

        'テンプレート情報取得
        If m_form.cmbTemplate.SelectedValue IsNot Nothing Then
            T070DpcPlnTrxData.Head.template_no = DBHelper.GetString(m_form.cmbTemplate.SelectedValue)
        End If
        If argFlg = 2 And m_form.cmbTemplate.SelectedValue Is Nothing Then
            T070DpcPlnTrxData.Head.template_no = Nothing
        End If
        ' Detail numbering on the head is fixed at "1"/"1" for records built from this form.
        T070DpcPlnTrxData.Head.meisai_no = "1"
        T070DpcPlnTrxData.Head.meisai_eda_no = "1"

        '差出人 
        With m_form.Ucl420107H02P01V01_Value_101
            Dim ary As String()
            Dim wkMoto As String
            wkMoto = DBHelper.GetString(.cmbMoto_commember_id.SelectedValue)
            If wkMoto.Equals(String.Empty) = False Then
                ' Expects the "member,pc,user" value built in SetFormData. A value with fewer than
                ' three parts raises IndexOutOfRangeException at ary(1) or ary(2). An empty
                ' selection stores Nothing in all three.
                ary = wkMoto.Split(","c)
                T070DpcPlnTrxData.Head.moto_commember_id = ary(0)
                T070DpcPlnTrxData.Head.moto_pc_id = ary(1)
                T070DpcPlnTrxData.Head.moto_login_user_id = ary(2)
            Else
                T070DpcPlnTrxData.Head.moto_commember_id = Nothing
                T070DpcPlnTrxData.Head.moto_pc_id = Nothing
                T070DpcPlnTrxData.Head.moto_login_user_id = Nothing
            End If
        End With

        '配達先 
        With m_form.Ucl420107H02P01V01_Value_11_011

            Dim ary As String()
            Dim wkSaki As String
            wkSaki = DBHelper.GetString(.cmbSaki_com_member_id.SelectedValue)
            If wkSaki.Equals(String.Empty) = False Then
                ary = wkSaki.Split(","c)
                T070DpcPlnTrxData.Head.saki_com_member_id = ary(0)
                T070DpcPlnTrxData.Head.saki_com_pc_id = ary(1)
                T070DpcPlnTrxData.Head.saki_login_user_id = ary(2)
            Else
                T070DpcPlnTrxData.Head.saki_com_member_id = Nothing
                T070DpcPlnTrxData.Head.saki_com_pc_id = Nothing
                T070DpcPlnTrxData.Head.saki_login_user_id = Nothing
            End If

            ' Checked writes "1" and unchecked writes "2", not "0".
            If .chkSyuka_kibou_kbn.Checked Then
                T070DpcPlnTrxData.Head.syuka_kibou_kbn = "1"
            Else
                T070DpcPlnTrxData.Head.syuka_kibou_kbn = "2"
            End If
            ' "1234/56/78" is stored as "12345678". An empty box stores an empty string.
            T070DpcPlnTrxData.Head.syuka_ymd = .txtSyuka_ymd.Text.Replace("/", "")
            ' rdo1 maps to YUPACK_KANYI and anything else maps to YUBIAN_KANYI. The reception time
            ' radios below use the same mapping.
            If .rdoSyuka_zon_kbn1.Checked Then
                T070DpcPlnTrxData.Head.syuka_zon_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.syuka_zon_kbn = YUBIAN_KANYI
            End If
        End With
        '受付 
        With m_form.Ucl420107H02P01V01_Value_01_021

            T070DpcPlnTrxData.Head.uketsuke_ymd = .txtUketsuke_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haisoyoteidd_ymd = .txtHaisoyoteidd_ymd.Text.Replace("/", "")
            If .rdoHaisoyoteitime_kbn1.Checked Then
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUPACK_KANYI
            Else
                T070DpcPlnTrxData.Head.haisoyoteitime_kbn = YUBIAN_KANYI
            End If
            T070DpcPlnTrxData.Head.okyakusama_kanri_no = .txtOkyakusama_kanri_no.Text
            T070DpcPlnTrxData.Head.jyuchu_no = .txtJyuchu_no.Text
            T070DpcPlnTrxData.Head.tsuiseki_no = .txtTsuiseki_no.Text
        End With
        '退避データ 
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' yubin_sbt is assigned only when one of these radios is checked. If none is checked,
            ' the record keeps its previous value.
            If .rdoYubin_sbt1.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "1"
            If .rdoYubin_sbt2.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "2"
            If .rdoYubin_sbt3.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "3"
            If .rdoYubin_sbt5.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "5"
            If .rdoYubin_sbt6.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "6"
            If .rdoYubin_sbt7.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "7"
            If .rdoYubin_sbt8.Checked Then T070DpcPlnTrxData.Head.yubin_sbt = "8"

            ' The zone flag is derived rather than entered: "1" for yubin_sbt 7 or 8, "0" for
            ' everything else.
            If .rdoYubin_sbt7.Checked Or _
               .rdoYubin_sbt8.Checked Then
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "1"
            Else
                T070DpcPlnTrxData.Head.haitatsu_zon_shiteiyubin_sbt = "0"
            End If

            If .rdoDaibiki_sbt0.Checked Then
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If
            ' As with yubin_sbt, the value is left unchanged when none of the four is checked.
            If .rdoKakitome_security_sbt0.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            If .rdoKakitome_security_sbt1.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "1"
            If .rdoKakitome_security_sbt2.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            If .rdoKakitome_security_sbt3.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "3"

            T070DpcPlnTrxData.Head.print_no = DBHelper.GetString(.cmbPrint_no.SelectedValue)
            ' Group separators are removed, so "1,000" is stored as "1000". The same applies to
            ' the amount boxes below.
            T070DpcPlnTrxData.Head.songaiyosyo_amn = .txtSongaiyosyo_amn.Text.Replace(",", "")
        End With

        '金額関連 
        With m_form.Ucl420107H02P01V01_Value_031
            T070DpcPlnTrxData.Head.daibiki_shinadai_kingaku = .txtDaibiki_shinadai_kingaku.Text.Replace(",", "")   '代引き品代金額
            T070DpcPlnTrxData.Head.daibiki_shinashohizei_kingaku = .txtDaibiki_shinashohizei_kingaku.Text.Replace(",", "") '代引き内消費税額
            ' These four come from properties on the amount control, not from text boxes, so they
            ' change only through code that sets those properties.
            T070DpcPlnTrxData.Head.daibiki_shinakazei_kingaku = .daibiki_shinakazei_kingaku.ToString()     '代引き内課税金額
            T070DpcPlnTrxData.Head.daibiki_shinainshizei_kingaku = .daibiki_shinainshizei_kingaku.ToString() '代引き内非課税金額
            T070DpcPlnTrxData.Head.daibiki_shinasokin_kingaku = .daibiki_shinasokin_kingaku.ToString()     '代引き内送金額
            T070DpcPlnTrxData.Head.daibiki_shinasokin_amn = .daibiki_shinasokin_amn.ToString()           '代引き内受取額
        End With

        '取集担当者コード
        With m_form.Ucl420107H02P01V01_Value_141
            ' The group code is read even when its box is disabled, and it is written unchanged.
            T070DpcPlnTrxData.Head.todoke_group_cd = .txtTodoke_group_cd.Text()
        End With

        '配達先・受取人
        '2回目以降のMergeで「震度５弱以上の地震によって・・・」が出た場合をのぞき、
        'クリアを行なわない
        With m_form.Ucl420107H02P01V01_Value_041
            ' The recipient fields are blanked only when all three hold: a snapshot read (argFlg
            ' 2), Me.yuso_kosu of 2 or more, and a group code in tempData. A Nothing code compares
            ' equal to String.Empty here, so it counts as no code. For example, a snapshot with
            ' yuso_kosu "3" and code "G1" stores Nothing in every recipient field.
            If Not _
                (argFlg = 2 _
                 And DBHelper.GetInt(Me.yuso_kosu) >= 2 _
                 And Not tempData.Head.todoke_group_cd = String.Empty) Then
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
                ' IIf returns Object, so the "1"/"0" choice is passed through GetString to get a
                ' String.
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = DBHelper.GetString(IIf(.chkTodoke_kyokudome_kbn.Checked, "1", "0"))
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = .todoke_kyokudome_zip
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = .txtTodoke_kyokudome_zip.Text

                '振り分け区分（新）
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = .todoke_kyokudome_adr
                T070DpcPlnTrxData.Head.shiwake_no = .shiwake_no
                T070DpcPlnTrxData.Head.haiten_cd = .haiten_cd

                If .rdoTodoke_kyokudomemail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = "1"
                End If
                If .rdoTodoke_haitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = "1"
                End If
                If .rdoTodoke_saihaitatsumail_kbn0.Checked Then
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "0"
                Else
                    T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = "1"
                End If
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
                T070DpcPlnTrxData.Head.todoke_mail1_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_mail2_adr = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_zip = Nothing
                T070DpcPlnTrxData.Head.todoke_kyokudome_shiten_nm = Nothing

                '振り分け区分（新）
                T070DpcPlnTrxData.Head.todoke_kyokudome_adr = Nothing
                T070DpcPlnTrxData.Head.shiwake_no = Nothing
                T070DpcPlnTrxData.Head.haiten_cd = Nothing

                T070DpcPlnTrxData.Head.todoke_kyokudomemail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_haitatsumail_kbn = Nothing
                T070DpcPlnTrxData.Head.todoke_saihaitatsumail_kbn = Nothing

            End If
        End With
        '依頼主 
        With m_form.Ucl420107H02P01V01_Value_05_031
            ' Checked writes "1" and unchecked writes "0". The zip has mask characters removed, as
            ' in the recipient area.
            T070DpcPlnTrxData.Head.goirai_riyo_doitsu_kbn = DBHelper.GetString(IIf(.chkGoirai_riyo_doitsu_kbn.Checked, "1", "0"))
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
        End With

        '記事
        With m_form.Ucl420107H02P01V01_Value_061
            T070DpcPlnTrxData.Head.kiji1_nm = .txtKiji1_nm.Text
            T070DpcPlnTrxData.Head.kiji2_nm = .txtKiji2_nm.Text
        End With

        'セット商品
        With m_form.Ucl420107H02P01V01_Value_151
            T070DpcPlnTrxData.Head.setshohin_cd = .txtSetshohin_cd.Text         'セット商品コード
            T070DpcPlnTrxData.Head.setshohin_kbn = DBHelper.GetString(.cmbSetshohin_kbn.SelectedValue)     'セット商品区分
        End With

        '商品一覧
        With m_form.Ucl420107H02P01V01_Value_07_031
            ' The set code comes from the set-product control, not from the list control. The set
            ' master is queried even when the code is empty, although the result is then unused.
            Dim cdSet As String = CType(m_form.Ucl420107H02P01V01_Value_151.txtSetshohin_cd, TextBox).Text
            Dim dtSet As DataTable = T070GrpPdtMst.GetSetShohinData(cdSet)

            Dim meisaiNo As Integer = 0
            ' Without a set code, a single detail row is built from the list control's properties
            ' with meisai_no "0".
            If cdSet = String.Empty Then
                'セット商品コードが空ならば表示されているものを保留
                Dim New420107H02P01V01OfBDwRow As New T070DpcPlnTrxBDw
                New420107H02P01V01OfBDwRow.m_Detail.meisai_no = meisaiNo.ToString
                New420107H02P01V01OfBDwRow.m_Detail.shohin_cd = DBHelper.GetString(.shohin_cd)
                New420107H02P01V01OfBDwRow.m_Detail.shohin_nm = DBHelper.GetString(.shohin_nm)
                New420107H02P01V01OfBDwRow.m_Detail.shohin_suryo = DBHelper.GetString(.shohin_suryo)
                New420107H02P01V01OfBDwRow.m_Detail.shohin_jyuryo = DBHelper.GetString(.shohin_jyuryo)
                New420107H02P01V01OfBDwRow.m_Detail.shohin_tanka = DBHelper.GetString(.shohin_tanka)
                New420107H02P01V01OfBDwRow.m_Detail.shohin_kingaku = DBHelper.GetString(.shohin_kingaku)
                New420107H02P01V01OfBDwRow.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
                New420107H02P01V01OfBDwRow.m_Detail.koshin_login_user_id = SystemContext.LoginUserID
                T070DpcPlnTrxData.Detail.Add(New420107H02P01V01OfBDwRow)
            Else
                'セット商品コードが空でないならば、セット商品から商品一覧へ
                For Each dtSetRow As DataRow In dtSet.Rows
                    Dim New420107H02P01V01OfBDwRow As New T070DpcPlnTrxBDw
                    New420107H02P01V01OfBDwRow.m_Detail.meisai_no = meisaiNo.ToString
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_cd = DBHelper.GetString(dtSetRow("shohin_cd"))
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_nm = DBHelper.GetString(dtSetRow("shohin_nm"))
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_suryo = DBHelper.GetString(dtSetRow("shohin_suryo"))
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_jyuryo = DBHelper.GetString(dtSetRow("shohin_jyuryo"))
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_tanka = DBHelper.GetString(dtSetRow("shohin_tanka"))
                    New420107H02P01V01OfBDwRow.m_Detail.shohin_kingaku = DBHelper.GetString(dtSetRow("shohin_kingaku"))
                    New420107H02P01V01OfBDwRow.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
                    New420107H02P01V01OfBDwRow.m_Detail.koshin_login_user_id = SystemContext.LoginUserID
                    T070DpcPlnTrxData.Detail.Add(New420107H02P01V01OfBDwRow)
                    meisaiNo += 1
                Next
            End If
            T070DpcPlnTrxData.Head.shohin_jyuryo_amn = .txtShohin_jyuryo_amn.Text.Replace(",", "")
        End With

        '配達指定
        With m_form.Ucl420107H02P01V01_Value_08_021
            ' Checked gives "1". Unchecked with an enabled date box, as YubinCheck leaves it for
            ' yubin_sbt 7 or 8, gives "3". Otherwise the value is "0".
            If .chkHaitatsushitei_sbt.Checked Then
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "1"
            ElseIf .txtHaitatsushitei_ymd.Enabled Then
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "3"
            Else
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "0"
            End If
            ' The date loses its slashes, and the zone code is stored as the combo's value. After
            ' YubinCheck sets index -1 it is whatever GetString gives for no selection.
            T070DpcPlnTrxData.Head.haitatsushitei_ymd = .txtHaitatsushitei_ymd.Text.Replace("/", "")
            T070DpcPlnTrxData.Head.haitatsushitei_zon_kbn = DBHelper.GetString(.cmbHaitatsushitei_zon_kbn.SelectedValue)
        End With

        '2012/01/07 料金関連は画面上への入力値による影響が無い
        With m_form.Ucl420107H02P01V01_Value_09_011
        End With

        With m_form.Ucl420107H02P01V01_Value_161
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

        '料金関連は保持データの値を引き継ぐ
        T070DpcPlnTrxData.Head.unchin_amn = Me.compareRow.Head.unchin_amn
        T070DpcPlnTrxData.Head.kihonryokin_amn = Me.compareRow.Head.kihonryokin_amn
        T070DpcPlnTrxData.Head.warimashi_amn = Me.compareRow.Head.warimashi_amn
        T070DpcPlnTrxData.Head.sokutatsushitei_amn = Me.compareRow.Head.sokutatsushitei_amn
        T070DpcPlnTrxData.Head.waribiki_amn = Me.compareRow.Head.waribiki_amn
        T070DpcPlnTrxData.Head.yuubinsyokei_amn = Me.compareRow.Head.yuubinsyokei_amn
        T070DpcPlnTrxData.Head.kakitome_amn = Me.compareRow.Head.kakitome_amn
        T070DpcPlnTrxData.Head.daibiki_hikikae_amn = Me.compareRow.Head.daibiki_hikikae_amn
        T070DpcPlnTrxData.Head.sonota_amn = Me.compareRow.Head.sonota_amn
        T070DpcPlnTrxData.Head.ryosyu_amn = Me.compareRow.Head.ryosyu_amn
        T070DpcPlnTrxData.Head.todoke_kokyaku_jis = Me.compareRow.Head.todoke_kokyaku_jis
        T070DpcPlnTrxData.Head.goirai_kokyaku_jis = Me.compareRow.Head.goirai_kokyaku_jis
    End Sub

    ''' <summary>
    ''' 登録ボタン押下前データ（登録用）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTemplateData() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Fills the shared tempData with argFlg 1, so the recipient fields are always copied, and
        ' returns it.
        GetData(tempData, 1)
        Return tempData
    End Function

    ''' <summary>
    ''' 印刷No 作成用
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataForPrintNo() As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Builds a separate record carrying only the four codes needed for the print number. It
        ' does not touch tempData or compareRow.
        Dim T070DpcPlnTrxData As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        '郵便種別
        T070DpcPlnTrxData.Head.yubin_sbt = "0"
        ' The first checked radio in the chain wins. When rdoYubin_sbt1 is checked or none is
        ' checked, the Else branch gives "1". Unlike GetData, rdoYubin_sbt9 is considered here.
        With m_form.Ucl420107H02P01V01_Value_02_031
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
                T070DpcPlnTrxData.Head.yubin_sbt = "1"
            End If

            ' Same mapping as GetData: "0" only for rdoDaibiki_sbt0, otherwise "1".
            If .rdoDaibiki_sbt0.Checked Then
                T070DpcPlnTrxData.Head.daibiki_sbt = "0"
            Else
                T070DpcPlnTrxData.Head.daibiki_sbt = "1"
            End If
            If .rdoKakitome_security_sbt0.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "0"
            If .rdoKakitome_security_sbt1.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "1"
            If .rdoKakitome_security_sbt2.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "2"
            If .rdoKakitome_security_sbt3.Checked Then T070DpcPlnTrxData.Head.kakitome_security_sbt = "3"
        End With
        '配達指定 
        With m_form.Ucl420107H02P01V01_Value_08_021
            ' haitatsushitei_sbt is taken from CmbAddService here, not from the check box GetData
            ' uses. Trimmed "6", "7" or "8" is copied, and anything else, including no selection,
            ' gives "0".
            If DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "6" Then
                '(１)	割増を希望する場合及び着時間帯指定
                '(２)	複数割増がある場合の着時間帯指定
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "6"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "7" Then
                '(１)	通常以外に着日のみ指定のために割増指定（特定あて等）を行う場合
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "7"
            ElseIf DBHelper.GetString(.CmbAddService.SelectedValue).Trim = "8" Then
                '(１)	時間帯指定が通常に対して指定された場合
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "8"
            Else
                T070DpcPlnTrxData.Head.haitatsushitei_sbt = "0"
            End If
        End With

        Return T070DpcPlnTrxData
    End Function

    ''' <summary>
    ''' 記事のセット
    ''' </summary>
    ''' <param name="MstKiji1"></param>
    ''' <param name="MstKiji2"></param>
    ''' <remarks></remarks>
    Public Sub SetKiji(ByVal MstKiji1 As String, ByVal MstKiji2 As String)
        Dim result As DialogResult
        With m_form
            ' Both boxes empty: the master text is written without asking. If either box has text,
            ' the user is asked once. OK overwrites both, even with empty master values, and
            ' Cancel keeps both.
            If .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = "" AndAlso _
               .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = "" Then
                .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
            Else
                result = MessageBox.Show(MessageManger.GetMessage("I0742010216"), _
                               "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                If result = DialogResult.OK Then
                    .Ucl420107H02P01V01_Value_061.txtKiji1_nm.Text = MstKiji1
                    .Ucl420107H02P01V01_Value_061.txtKiji2_nm.Text = MstKiji2
                End If
            End If
        End With
    End Sub

    ''' <summary> セット商品が空ならば商品一覧入力欄をアクティブに </summary>
    ''' <remarks></remarks>
    Public Sub SetSetShohin()
        With m_form.Ucl420107H02P01V01_Value_151
            '商品コードが無ければ入力可能状態
            If .txtSetshohin_cd.Text.Trim = String.Empty Then
                .lblSetshohin_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_07_031.SetView(True)
            Else
                Dim setShohinNm As String = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinNm(.txtSetshohin_cd.Text)
                ' A code whose set name comes back empty leaves the list editable and the name
                ' label untouched.
                If (setShohinNm = String.Empty) Then
                    m_form.Ucl420107H02P01V01_Value_07_031.SetView(True)
                Else
                    ' A code with a found name shows the set-product controls, locks the product
                    ' list and clears it. GetData then builds the detail rows from the set master
                    ' instead of the list.
                    .SetView() '各ボタン・入力項目を表示

                    '商品コードが有ってセット商品の品名 が一件取得できれば
                    '商品一覧は入力不能
                    m_form.Ucl420107H02P01V01_Value_07_031.SetView(False)
                    m_form.Ucl420107H02P01V01_Value_07_031.ClearView()
                End If
            End If
        End With
    End Sub

    ''' <summary> Form Load時に代引料金欄使用可否を設定する </summary>
    Public Sub MotochakuCheck()
        With m_form.Ucl420107H02P01V01_Value_031
            ' Cash on delivery selected: the amount inputs are enabled. The tax box is enabled
            ' only when ChkTaxKbn is "1", otherwise it is disabled and forced to "0".
            If m_form.Ucl420107H02P01V01_Value_02_031.rdoDaibiki_sbt1.Checked Then
                .txtDaibiki_shinadai_kingaku.Enabled = True
                If .ChkTaxKbn = "1" Then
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

                ' kakitome_security_sbt3 is disabled while daibiki is on. If it was selected, the
                ' selection moves to kakitome_security_sbt0 so the record cannot keep it.
                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = False
                If m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Checked Then
                    m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt0.Checked = True
                End If
            Else
                ' Daibiki off: all amount inputs are disabled and reset to "0", the control's own
                ' ClearView runs, and kakitome_security_sbt3 becomes selectable again.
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
                .ClearView()

                m_form.Ucl420107H02P01V01_Value_02_031.rdoKakitome_security_sbt3.Enabled = True
            End If
        End With
    End Sub

    ''' <summary> Form Load時に配達指定に関わるコントロールの使用可否を設定 </summary>
    ''' <remarks></remarks>
    Public Sub YubinCheck()
        With m_form.Ucl420107H02P01V01_Value_02_031
            ' yubin_sbt 5 or 6 force kakitome 0 and daibiki 0, lock those radios, uncheck and lock
            ' the delivery check box, and lock the weight box.
            If .rdoYubin_sbt5.Checked Or .rdoYubin_sbt6.Checked Then
                .rdoKakitome_security_sbt0.Checked = True
                .rdoKakitome_security_sbt0.Enabled = False
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = False
                .rdoKakitome_security_sbt3.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = False
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = False
                '2012/07/10 一旦、郵便種別がメール便(DM)のみ、商品重量(kg)に"1000"を入れるテスト(QC#1878)
                If .rdoYubin_sbt5.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = "1000"
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True
                End If
                If .rdoYubin_sbt6.Checked Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                    m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = False
                End If
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = False
                ' The date and zone inputs are cleared and locked. SelectedIndex -1 leaves no zone
                ' selected, so GetData stores haitatsushitei_sbt "0" for 5 or 6.
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = False
            ' yubin_sbt 7 or 8 allow only kakitome 0 and 2 and force daibiki 0. The check state of
            ' kakitome 1 or 3 is not changed, so a loaded 1 or 3 stays checked though disabled.
            ElseIf .rdoYubin_sbt7.Checked Or .rdoYubin_sbt8.Checked Then
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt1.Enabled = False
                .rdoKakitome_security_sbt2.Enabled = True
                .rdoKakitome_security_sbt3.Enabled = False
                .rdoDaibiki_sbt0.Checked = True
                .rdoDaibiki_sbt0.Enabled = False
                .rdoDaibiki_sbt1.Enabled = False
                ' The date and zone inputs are enabled while the check box is locked unchecked.
                ' GetData therefore stores haitatsushitei_sbt "3" for these types.
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Checked = False
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = True

                '2012/07/10 一旦、ExPackのみ、商品重量(kg)もそのままの状態に戻し入力可能とするテスト(QC#1878)
                If m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = False Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True
            Else
                ' All other types re-enable every kakitome and daibiki radio and the check box
                ' without changing which radio is checked.
                .rdoKakitome_security_sbt0.Enabled = True
                .rdoKakitome_security_sbt1.Enabled = True
                .rdoKakitome_security_sbt2.Enabled = True
                .rdoKakitome_security_sbt3.Enabled = True
                m_form.Ucl420107H02P01V01_Value_08_021.chkHaitatsushitei_sbt.Enabled = True
                .rdoDaibiki_sbt0.Enabled = True
                .rdoDaibiki_sbt1.Enabled = True

                '2012/07/10 一旦、ExPackのみ、商品重量(kg)もそのままの状態に戻し入力可能とするテスト(QC#1878)
                If m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = False Then
                    m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Text = ""
                End If
                m_form.Ucl420107H02P01V01_Value_07_031.txtShohin_jyuryo_amn.Enabled = True
                m_form.Ucl420107H02P01V01_Value_09_011.btnRyokinKeisan.Enabled = True

                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_sbt.Enabled = True
                ' Here the date and zone inputs are cleared and locked, leaving only the check box
                ' for delivery designation.
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.lblHaitatsushitei_zon_kbn.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Text = ""
                m_form.Ucl420107H02P01V01_Value_08_021.txtHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.btnHaitatsushitei_ymd.Enabled = False
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.SelectedIndex = -1
                m_form.Ucl420107H02P01V01_Value_08_021.cmbHaitatsushitei_zon_kbn.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' メール確認区分によるメール入力・選択の使用可否
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetMailEnable()
        Dim dr As DataRow
        ' When no user master row is found, nothing changes and the mail radios keep the values
        ' SetFormData loaded.
        dr = Entity.T070UsrLinMst.FindByPrimaryKey()
        If Not dr Is Nothing Then
            With m_form.Ucl420107H02P01V01_Value_041
                '届先メール確認区分
                If DBHelper.GetString(dr("kyokudome_mail_kbn")) = "0" Then
                    .lblTodoke_kyokudomemail_kbn.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = False
                    .rdoTodoke_kyokudomemail_kbn0.Checked = True
                Else
                    .lblTodoke_kyokudomemail_kbn.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    .rdoTodoke_kyokudomemail_kbn1.Enabled = True
                End If

                '配達予定メール確認区分
                If DBHelper.GetString(dr("haitatsumail_kbn")) = "0" Then
                    .lblTodoke_haitatsumail_kbn.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Enabled = False
                    .rdoTodoke_haitatsumail_kbn1.Enabled = False
                    .rdoTodoke_haitatsumail_kbn0.Checked = True
                Else
                    .lblTodoke_haitatsumail_kbn.Enabled = True
                    .rdoTodoke_haitatsumail_kbn0.Enabled = True
                    .rdoTodoke_haitatsumail_kbn1.Enabled = True
                End If

                '再配達メール確認区分
                If DBHelper.GetString(dr("saihaitatsumail_kbn")) = "0" Then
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

            '配達完了メール確認区分
            With m_form.Ucl420107H02P01V01_Value_05_031
                ' The requester's mail pair follows the same rule, driven by
                ' haitatsukanryo_mail_kbn.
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
    ''' 代行取集担当エリア制御
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetTodokeGroup()

        With m_form.Ucl420107H02P01V01_Value_141
            ' A disabled code box means the area is not in use. After SetPageData this is always
            ' the case, so the method returns at once.
            If .txtTodoke_group_cd.Enabled = False Then
                Exit Sub
            End If

            ' An empty or space-only code clears the name and calls SetControls(True) on the
            ' recipient area. Any code calls SetControls(False).
            If .txtTodoke_group_cd.Text.Trim = String.Empty Then
                .lblTodoke_group_nm.Text = String.Empty
                m_form.Ucl420107H02P01V01_Value_041.SetControls(True)
            Else
                m_form.Ucl420107H02P01V01_Value_041.SetControls(False)

            End If
        End With


    End Sub

#Region "DB操作"

    ''' <summary>
    ''' データの登録
    ''' </summary>
    Public Overloads Function InsertData() As Boolean
        Dim blnRet As Boolean

        ' DB Data Get
        GetData(tempData, 1)

        blnRet = InsertData(tempData)
        ' When two or more pieces are sent, the return value combines UpdateT070WrkTblFwdDat
        ' with the insert.
        If DBHelper.GetInt(tempData.Head.yuso_kosu) >= 2 Then
            ' The work-table update runs after the insert, whatever the insert returned.
            blnRet = UpdateT070WrkTblFwdDat() And blnRet
        End If

        ' 郵送個数保持
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString

        ' A count of 0 is kept as an empty string, so a blank count field compares equal to the
        ' baseline next time.
        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If

        '画面クラス画保持データを更新
        Me.GetData(Me.compareRow, 2)

        Return blnRet
    End Function

    ''' <summary>
    ''' データの更新
    ''' </summary>
    Public Overloads Function UpdateData() As Boolean
        Dim blnRet As Boolean = False

        ' DB Data Get
        GetData(tempData, 1)

        ' The count check compares strings against the baseline kept in yuso_kosu. If the count
        ' changed, the user must confirm. Cancel returns False without saving. OK saves through
        ' the merge path, and the update and merge results together give the return value.
        If tempData.Head.yuso_kosu <> yuso_kosu Then

            If MessageBox.Show(MessageManger.GetMessage("I0742010017"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                ' The merge path uses the overload that takes only the record, not stKeys. The
                ' merge update runs whatever UpdateData returned.
                blnRet = UpdateData(tempData)
                blnRet = UpdateT070WrkTblFwdDatForMerge(tempData) And blnRet
            Else
                Return False
            End If
        Else
            ' With an unchanged count, the row is updated by the key captured in stKeys at the
            ' last mode "2" load.
            blnRet = UpdateData( _
                stKeys.kanri_no _
                , stKeys.meisai_no _
                , stKeys.meisai_eda_no _
                , tempData _
            )
        End If

        ' 郵送個数保持
        yuso_kosu = DBHelper.GetInt(tempData.Head.yuso_kosu).ToString

        If yuso_kosu = "0" Then
            yuso_kosu = ""
        End If

        '画面クラス画保持データを更新
        Me.GetData(Me.compareRow, 2)

        Return blnRet

    End Function

    Public Overrides Sub setTodokeJisCd(jiscd As String)
        ' Stored on the snapshot. GetData copies it into every later record, and it reaches both
        ' sides of SetPageData's comparison equally.
        compareRow.Head.todoke_kokyaku_jis = jiscd
    End Sub

    Public Overrides Sub setGoiraiJisCd(jiscd As String)
        ' Same storage as the recipient code. SetFormData calls this after its zip lookup, with an
        ' empty string on a miss.
        compareRow.Head.goirai_kokyaku_jis = jiscd
    End Sub

    Public Function getTodokeJisCd() As String
        ' Nothing and an empty string both come back as String.Empty, so callers never receive
        ' Nothing.
        If (String.IsNullOrEmpty(compareRow.Head.todoke_kokyaku_jis)) Then
            Return String.Empty
        End If

        Return compareRow.Head.todoke_kokyaku_jis
    End Function

    Public Function getGoiraiJisCd() As String
        ' Same rule as getTodokeJisCd: Nothing becomes String.Empty.
        If (String.IsNullOrEmpty(compareRow.Head.goirai_kokyaku_jis)) Then
            Return String.Empty
        End If

        Return compareRow.Head.goirai_kokyaku_jis
    End Function

#End Region

    ''' <summary>
    ''' Unchin計算用
    ''' </summary>
    ''' <param name="result"></param>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResult(ByVal result As YubinUnchinResult)
        ' 料金関連が必要な場合は別途追加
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
        compareRow.Head.shikii_jyuryo = result.sikichi_jyuryo_amn.ToString()
    End Sub

    ''' <summary>
    ''' Unchin計算NG時
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetUnchinResultNG()
        'Unchin結果初期化
        compareRow.Head.unchin_amn = "0"
        compareRow.Head.fukurounchin_amn = "0"
        compareRow.Head.kihonryokin_amn = "0"
        compareRow.Head.warimashi_amn = "0"
        compareRow.Head.sokutatsushitei_amn = "0"
        compareRow.Head.kakitome_amn = "0"
        compareRow.Head.horei_amn = "0"
        compareRow.Head.waribiki_amn = "0"
        compareRow.Head.yuubinsyokei_amn = "0"
        compareRow.Head.daibiki_hikikae_amn = "0"
        compareRow.Head.chosei_amn = "0"
        compareRow.Head.sonota_amn = "0"
        compareRow.Head.unchinshohizei_amn = "0"
        compareRow.Head.ryosyu_amn = "0"
        compareRow.Head.shikii_jyuryo = "0"
    End Sub


End Class
