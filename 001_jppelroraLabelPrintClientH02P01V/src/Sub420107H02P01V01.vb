' Shows a read-only summary of cash-on-delivery, tax and remittance settings for the transaction
' data handed over by the previous screen. InitializeForm first clears every label and fills blank
' member, PC and login-user ids on the incoming data from SystemContext. It then picks a BizCommon
' lookup by input_kbn, which can set the code deciding whether COD bundling applies. It next
' refines that code from the member FAR and POD settings and, last, fills the tax and remittance
' labels from the first POD settings row. Cancel simply closes the form.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class Sub420107H02P01V01
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    '前画面より渡される情報
    Private T070DpcPlnTrxHerData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

    ''' <summary>
    ''' Keeps the previous screen's data object for InitializeForm, which reads and writes its Head
    ''' fields; it must not be Nothing by the time InitializeForm runs, or the first Head access
    ''' fails.
    ''' </summary>
    Public Sub New(ByVal argT070DpcPlnTrxHerData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        MyBase.New()
        InitializeComponent()
        T070DpcPlnTrxHerData = argT070DpcPlnTrxHerData
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: clear labels, default ids, fetch the COD class, refine the bundling
    ''' flag, then fill the display. Each later step reads ids or dpckanryoukbn set by an earlier
    ''' one.
    ''' </summary>
    Protected Overrides Sub InitializeForm()

        MyBase.InitializeForm()

        '******************************************************************************************
        ' 0-1.ローカルの変数初期化
        '******************************************************************************************
        ClearView()

        '会員ID、pcID、ログインユーザーIDメモリが空の場合、Windowsログイン情報をセットする
        If Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_member_id, "").Trim = "" Then
            ' Null or blank ids fall back to the SystemContext values, so the member-keyed lookups
            ' below always get the logged-in member, PC and user when the caller left them empty;
            ' ids the caller did supply are kept.
            T070DpcPlnTrxHerData.Head.com_member_id = Configuration.SystemContext.ComMemberID
        End If
        If Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_pc_id, "").Trim = "" Then
            T070DpcPlnTrxHerData.Head.com_pc_id = Configuration.SystemContext.ComPcID
        End If
        If Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.login_user_id, "").Trim = "" Then
            T070DpcPlnTrxHerData.Head.login_user_id = Configuration.SystemContext.LoginUserID
        End If

        '******************************************************************************************
        ' 1. 代引区分の取得と扱いのセット
        '******************************************************************************************

        '****************************
        'b代引区分と表示対象代引区分一覧
        '****************************
        '代引区分一覧取得
        Dim daibikiKbnTable As New Data.DataTable
        ' These four locals are handed to the BizCommon lookup chosen below; only dpckanryoukbn
        ' and selectedDaibiki are read again later in this method.
        Dim TEST_daibikiKbn As System.Data.DataRow = Nothing
        Dim selectedDaibiki As New Data.DataTable
        Dim dpckanryoukbn As String = String.Empty
        'daibikiKbnTableOne 代引区分 テーブル取得
        'daibikiKbnTableTwo 　　　　　テーブル取得
        Dim daibikiKbnTableOne As New Data.DataTable
        Dim daibikiKbnTableTwo As New Data.DataTable

        ' Screen types 1 to 4 use the standard lookup and 5 and 6 the shipping-notice lookup. Type
        ' 7 depends on the member's branch-link setting, and any other value throws. A lookup
        ' returning False only shows message E0742019048; the form keeps loading with whatever
        ' values the locals then hold.
        Select Case T070DpcPlnTrxHerData.Head.input_kbn
            Case "1", "3", "2", "4"
                If (Not Biz.BizCommon.GetDaibikiKbnStandard(T070DpcPlnTrxHerData, TEST_daibikiKbn, selectedDaibiki, dpckanryoukbn)) Then
                    'エラーならメッセージ表示
                    MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case "5", "6"
                '出荷案内時の表示処理()
                If (Not Biz.BizCommon.GetDaibikiKbnSyukka(T070DpcPlnTrxHerData, TEST_daibikiKbn, selectedDaibiki, dpckanryoukbn)) Then
                    'エラーならメッセージ表示
                    MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case "7"
                ' For type 7 the member's link row decides the lookup: siten_ren_kahi_kbn "1" uses
                ' the branch-direct call and "2" the nationwide call, which also takes a second
                ' table. Any other value shows the error message without a lookup.
                Dim drc As System.Data.DataRow = Entity.T070MemberLinDic.GetMemberLinDic(T070DpcPlnTrxHerData.Head.com_member_id, T070DpcPlnTrxHerData.Head.com_pc_id, T070DpcPlnTrxHerData.Head.login_user_id)

                If (Not drc Is Nothing) Then
                    If (drc("siten_ren_kahi_kbn").ToString() = "1") Then
                        '1支店連携可否区分が１：支店連携の場合

                        '代引区分取得処理
                        If (Not Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu(T070DpcPlnTrxHerData, TEST_daibikiKbn, selectedDaibiki, daibikiKbnTableOne, dpckanryoukbn)) Then
                            'エラーならメッセージ表示
                            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    ElseIf (drc("siten_ren_kahi_kbn").ToString() = "2") Then
                        '1支店連携可否区分が２：全国連携の場合

                        '代引区分取得処理
                        If (Not Biz.BizCommon.GetDaibikiKbnZenkoku(T070DpcPlnTrxHerData, TEST_daibikiKbn, selectedDaibiki, daibikiKbnTableOne, daibikiKbnTableTwo, dpckanryoukbn)) Then
                            'エラーならメッセージ表示
                            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        'エラーならメッセージ表示
                        MessageBox.Show(Utility.MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Else
                    ' A missing member link row is treated as inconsistent data: it is
                    ' trace-logged and thrown, so the form does not finish initialising.
                    Utility.WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                    Throw New ApplicationException("支店連携可否区分が取得できませんでした。")
                    '取得できない場合はエラーを返す
                End If
            Case Else
                ' An unrecognised input_kbn is logged and thrown rather than shown with empty
                ' values.
                Utility.WriteTraceLog.Write("論理矛盾",
                                                         "T070DpcPlnTrxHerData.Head.input_kbn（画面の種別）が存在しません。")
                Throw New ApplicationException("入力種別が決定されていません。")
                '取得できない場合はエラーを返す
        End Select
        '****************************
        'c代引まとめ可否区分
        '****************************
        Dim ODR_matome_kahi_kbn As String = String.Empty
        If (selectedDaibiki IsNot Nothing) Then
            ' dpckanryoukbn is forced to "2" only when the member's FarClcPbyFlg is "1"; otherwise
            ' it keeps the value set by the lookup above. A missing FAR row also leaves it
            ' unchanged.
            Dim farRow As Data.DataRow = Entity.T070MemberFarDic.GetRowData( _
            Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_member_id, ""), _
            Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_pc_id, ""), _
            Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.login_user_id, ""))
            Dim matomeKbnTable As Data.DataTable
            If (farRow IsNot Nothing) Then
                If Utility.Core.ReplaceNullValueAsString(farRow("FarClcPbyFlg"), "").Trim = "1" Then
                    ' Example: FarClcPbyFlg "1" with the first POD row's matome_use "3" gives
                    ' dpckanryoukbn "2" and ODR_matome_kahi_kbn "3". With matome_use "0" the code
                    ' drops back to "1".
                    dpckanryoukbn = "2"
                    matomeKbnTable = Entity.T070PodStg.GetPodStgList( _
                        Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_member_id, ""), _
                        Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.com_pc_id, ""), _
                        Utility.Core.ReplaceNullValueAsString(T070DpcPlnTrxHerData.Head.login_user_id, ""))

                    ' When the member has no POD rows, dpckanryoukbn stays "2" and
                    ' ODR_matome_kahi_kbn stays empty, which later shows the plain "する".
                    If matomeKbnTable.Rows.Count > 0 Then
                        If Byd.Connection.DBHelper.GetString(matomeKbnTable.Rows(0)("matome_use")).Equals("0") Then
                            '代引まとめを利用しない場合
                            dpckanryoukbn = "1"
                        Else
                            ODR_matome_kahi_kbn = Byd.Connection.DBHelper.GetString(matomeKbnTable.Rows(0)("matome_use"))
                        End If
                    End If
                End If
            End If
        End If
        '****************************
        '１１３　代引まとめ可否区分
        '****************************
        If dpckanryoukbn = "2" Then
            ' "する" is the fallback for any bundling value other than 1, 2 or 3, including an empty
            ' one; every dpckanryoukbn other than "2" shows "しない".
            lbl.Text = "する"
            Select Case ODR_matome_kahi_kbn
                Case "1"
                    lbl.Text = "ゆうパックのみ利用"
                Case "2"
                    lbl.Text = "ゆうメールのみ利用"
                Case "3"
                    lbl.Text = "ゆうパック・ゆうメール利用"
            End Select
        Else
            lbl.Text = "しない"
        End If


        '******************************************************************************************
        ' 2.表示
        '******************************************************************************************
        '
        'PODICにある情報を取得し画面上に代引課税計算表示
        '
        Dim stdPodStg As Data.DataRow = Nothing
        ' Unlike the member-keyed call above, this takes the list without arguments and uses only
        ' its first row. With no rows every display label stays as ClearView left it. The transfer
        ' and general account labels built at the end join three parts with hyphens, so all-empty
        ' parts show as "--".
        Dim stdPodStgTable1 As Data.DataTable = Entity.T070PodStg.GetPodStgList()
        If stdPodStgTable1.Rows.Count > 0 Then
            stdPodStg = stdPodStgTable1.Rows(0)

            '課税率
            If Byd.Connection.DBHelper.GetString(stdPodStg("tax_rate_kbn")).Trim = "" Then
                '課税率が消費税区分に存在しない場合、消費税区分の先頭項目の値を初期値とする
                lblTaxRate.Text = Byd.Connection.DBHelper.GetString(Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_nm"))
            Else
                '課税率が消費税区分に存在した場合、該当データを初期値とする
                For Each cr As Data.DataRow In Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows
                    ' Every code row is compared and no loop exit is taken, so if several rows
                    ' match, the last one's name is shown; no match leaves the tax-rate label
                    ' blank.
                    If Byd.Connection.DBHelper.GetString(stdPodStg("tax_rate_kbn")).Trim = cr("code_no").Trim Then
                        lblTaxRate.Text = Byd.Connection.DBHelper.GetString(cr("code_nm").ToString)
                    End If
                Next
            End If

            '消費税計算方式区分設定
            If Byd.Connection.DBHelper.GetString(stdPodStg("tax_calc_kbn")) = "0" Then
                ' Rounding codes 0, 1 and 2 map to truncate, round half up and round up; any other
                ' code leaves the label blank.
                lblTax_calc_kbn.Text = "切捨て"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("tax_calc_kbn")) = "1" Then
                lblTax_calc_kbn.Text = "四捨五入"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("tax_calc_kbn")) = "2" Then
                lblTax_calc_kbn.Text = "切上げ"
            End If

            '引受ＷＳ用項目設定
            lblKanyusya_nm.Text = Byd.Connection.DBHelper.GetString(stdPodStg("kanyusya_nm"))

            ' 送金設定（引受WS用）　（DB取得）
            'WS(引受)用送金先区分
            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "0" Then
                ' sokin_kbn chooses which group box is shown: "0" shows GroupBox2 and "1" shows
                ' GroupBox4. Any other value leaves both as the designer set them.
                Me.GroupBox2.Visible = True
                Me.GroupBox4.Visible = False
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "1" Then
                Me.GroupBox2.Visible = False
                Me.GroupBox4.Visible = True
            End If

            '引受ＷＳ用加入者名カナ
            Dim strkanyuWSKanyusyaKn As String = Nothing
            Dim strkanyuWSKanyusyaKn1 As String = Nothing
            strkanyuWSKanyusyaKn = Byd.Connection.DBHelper.GetString(stdPodStg("kanyusha_kn1"))
            strkanyuWSKanyusyaKn1 = Byd.Connection.DBHelper.GetString(stdPodStg("kanyusha_kn2"))
            ' The displayed kana name is the two stored kana columns joined with no separator,
            ' e.g. parts "ABC" and "DEF" give "ABCDEF".
            lblKANYUSYA_KN.Text = strkanyuWSKanyusyaKn & strkanyuWSKanyusyaKn1

            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "0" Then
                '引受ＷＳ用送金先区分
                lblSOKINKBN.Text = "ゆうちょ銀行"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "1" Then
                '引受ＷＳ用送金先区分
                lblSOKINKBN.Text = "ゆうちょ銀行以外"
            End If

            '引受ＷＳ用連携加入者名（半角）
            lblKanyusya_nm1.Text = Byd.Connection.DBHelper.GetString(stdPodStg("kanyusya_nm"))
            '引受ＷＳ用カナ
            lblKANYUSYA_KN1.Text = strkanyuWSKanyusyaKn & strkanyuWSKanyusyaKn1
            ' The second set of labels repeats the name, kana and remittance type so the same
            ' values appear whichever group box the sokin_kbn check made visible.
            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "0" Then
                '判定区分（代引先区分）
                lblSOKINKBN1.Text = "ゆうちょ銀行"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("sokin_kbn")) = "1" Then
                '判定区分（代引先区分）
                lblSOKINKBN1.Text = "ゆうちょ銀行以外"
            End If
            lblKINYUKIKAN_CD.Text = Utility.Core.ReplaceNullValueAsString(stdPodStg("kinyukikan_cd"), String.Empty)
            '金融機関名
            lblKINYUKIKAN_NM.Text = Utility.Core.ReplaceNullValueAsString(stdPodStg("kinyukikan_nm"), String.Empty)

            '支店コード
            lblSHITEN_CD.Text = Utility.Core.ReplaceNullValueAsString(stdPodStg("shiten_cd"), String.Empty)
            '支店名
            lblSHITEN_NM.Text = Utility.Core.ReplaceNullValueAsString(stdPodStg("shiten_nm"), String.Empty)
            '口座番号
            lblBANK_ACCOUNT.Text = Utility.Core.ReplaceNullValueAsString(stdPodStg("bank_account"), String.Empty)

            '金融機関種別
            Dim drKinnyu As Data.DataRow = Entity.T070CodMst.FindByPrimaryKey("金融機関種別", stdPodStg("kinyukikan_sbt").ToString)
            '口座種別
            Dim drKouza As Data.DataRow = Entity.T070CodMst.FindByPrimaryKey("口座種別", stdPodStg("bank_account_sbt").ToString)
            ' Bank type and account type are code-master lookups; a code with no master row leaves
            ' its label blank instead of showing the raw code.
            If drKinnyu IsNot Nothing Then
                Dim strKinnyu As String = drKinnyu("code_nm").ToString
                lblKINYUKIKAN_SBT.Text = strKinnyu
            End If
            If drKouza IsNot Nothing Then
                Dim strKouza As String = drKouza("code_nm").ToString
                lblBANK_ACCOUNT_SBT.Text = strKouza
            End If
            ' Remittance codes 0 to 4 each map to one fixed label text; other values leave the
            ' label blank.
            If Byd.Connection.DBHelper.GetString(stdPodStg("daibiki_sokin_kbn")) = "0" Then
                '代引送金区分設定　（DB取得）
                lblDaibiki_sokin_kbn.Text = "なし"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("daibiki_sokin_kbn")) = "1" Then
                '代引送金区分設定　（DB取得）
                lblDaibiki_sokin_kbn.Text = "普通為替"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("daibiki_sokin_kbn")) = "2" Then
                '代引送金区分設定　（DB取得）
                lblDaibiki_sokin_kbn.Text = "通常払込振替口座"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("daibiki_sokin_kbn")) = "3" Then
                '代引送金区分設定　（DB取得）
                lblDaibiki_sokin_kbn.Text = "電信払込振替口座"
            End If
            If Byd.Connection.DBHelper.GetString(stdPodStg("daibiki_sokin_kbn")) = "4" Then
                '代引送金区分設定　（DB取得）
                lblDaibiki_sokin_kbn.Text = "電信払込総合口座"
            End If

            '振替口座番号
            lblFurikae_account.Text = Byd.Connection.DBHelper.GetString(stdPodStg("furikae_account1")) + "-" _
                                    + Byd.Connection.DBHelper.GetString(stdPodStg("furikae_account2")) + "-" _
                                    + Byd.Connection.DBHelper.GetString(stdPodStg("furikae_account3"))
            '総合口座番号
            lblSogo_account.Text = Byd.Connection.DBHelper.GetString(stdPodStg("sogo_account1")) + "-" _
                                 + Byd.Connection.DBHelper.GetString(stdPodStg("sogo_account2")) + "-" _
                                 + Byd.Connection.DBHelper.GetString(stdPodStg("sogo_account3"))

        End If
    End Sub

    ''' <summary>
    ''' Closes the form without changing anything, since every field on it is display-only.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets every display label so values absent from the settings row show as blank;
    ''' InitializeForm calls it first, before any label is set.
    ''' </summary>
    Private Sub ClearView()
        lbl.Text = String.Empty
        ' lblTax_kbn is cleared here but InitializeForm never sets it, so it stays empty.
        lblTax_kbn.Text = String.Empty
        lblTaxRate.Text = String.Empty
        lblTaxRate.Text = String.Empty
        lblTax_calc_kbn.Text = String.Empty
        lblDaibiki_sokin_kbn.Text = String.Empty
        lblKanyusya_nm.Text = String.Empty
        lblKanyusya_nm1.Text = String.Empty
        lblKANYUSYA_KN.Text = String.Empty
        lblSOKINKBN.Text = String.Empty
        lblKANYUSYA_KN1.Text = String.Empty
        lblSOKINKBN1.Text = String.Empty
        lblKINYUKIKAN_CD.Text = String.Empty
        lblKINYUKIKAN_NM.Text = String.Empty
        lblSHITEN_CD.Text = String.Empty
        lblSHITEN_NM.Text = String.Empty
        lblKINYUKIKAN_SBT.Text = String.Empty
        lblBANK_ACCOUNT_SBT.Text = String.Empty
        lblBANK_ACCOUNT.Text = String.Empty
        lblFurikae_account.Text = String.Empty
        lblSogo_account.Text = String.Empty
    End Sub

End Class
