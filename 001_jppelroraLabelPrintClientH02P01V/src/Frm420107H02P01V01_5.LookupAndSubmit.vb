' Drives the lookup dialogs and the register/update step of a shipping-plan entry form, working on
' the user controls of the form and a shared service object. The lookup handlers (set product,
' delivery group, delivery customer, requester customer) open a selection dialog and copy its
' result into the matching user control. The refresh handlers read template data from the service
' and redraw a control from it. On submit, the template data is read once and then goes through
' checks: connected-entry number, address group, delivery-place wishes, and at least one product
' name. Freight is then recalculated. A shared re-entry flag is set, the record is locked in
' update mode, the user confirms, and the data is inserted or updated. Afterwards the form is
' reset or closed, and the finally block clears the flag and releases the lock.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection
Imports C1.Win.C1FlexGrid


Partial Public Class Frm420107H02P01V01_5
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "部品定義"
#End Region

#Region "印刷NOフォーカス抜け共通処理"
    '----------------------------------------------------------------------
    '概要:印刷NOフォーカス抜け共通処理
    '機能:UserClassファイルから呼ばれる印刷NOフォーカス抜け処理
    '引数:sender 発生元コントロール
    '　　:e ハンドラーのイベントデータを保持するオブジェクト
    '戻値:なし
    '備考:なし
    '----------------------------------------------------------------------
    Public Sub SetPrintNoControl(ByVal sender As Object, ByVal e As EventArgs)
        '----------------------------------------------------------------------
        'PG_ID2419090_対応 ADD START
        '----------------------------------------------------------------------
        Dim radio As IControlEx
        ' CType throws InvalidCastException when sender does not implement IControlEx, so this
        ' handler may only be wired to IControlEx controls.
        radio = CType(sender, IControlEx)
        '返礼・サンプル状態区分[配賦先：0]末端のみ設定可
        If radio.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt0.Id OrElse
            radio.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Id OrElse
            radio.Id = Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Id Then
            ' The size is chosen from whichever return/sample radio is checked: sbt1 gives "02",
            ' sbt2 gives "03", and anything else gives "01". This block runs only when the event
            ' came from one of those three radios.
            If Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt1.Value = True Then
                '2：ハッシュ付き返礼はがき（下略　）の場合、サイズ「02」固定。
                Ucl420107H02P01V01_Value_07_021.setSize("02")
                ' 2021/05/06 作業追加ここから
                Ucl420107H02P01V01_Value_02_021.pnlKakitome_security_sbt.Enabled = True
                ' The registered-mail security panel is enabled here and in the "01" branch; the
                ' sbt2 branch leaves its enabled state as it was.
                Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
                ' 2021/05/06 作業追加ここまで
            ElseIf Ucl420107H02P01V01_Value_07_021.rdoHorei_sbt2.Value = True Then
                '2：連（下略　）の場合、サイズ「03」固定。
                Ucl420107H02P01V01_Value_07_021.setSize("03")
            Else
                '手入力区分が1：パスワードを設定する場合、パスワード・取扱注意の入力を可能にする。
                '0：パスワードを設定しない場合、パスワード・取扱注意を0件で固定する。
                Ucl420107H02P01V01_Value_07_021.setSize("01")
                ' 2021/05/06 作業追加ここから
                Ucl420107H02P01V01_Value_02_021.pnlKakitome_security_sbt.Enabled = True
                Ucl420107H02P01V01_Value_02_021.lblKakitome_security_sbt.Enabled = True
                ' 2021/05/06 作業追加ここまで
            End If
        End If
        '----------------------------------------------------------------------
        'PG_ID2419090_対応 ADD E N D
        '----------------------------------------------------------------------

        ' 印刷NO変更フラグON
        printNoSourceChangeFlg = True

        ' 発送予定取引データの取得
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The data for the print number is fetched first, and the same data is then used to fill
        ' the print-number combo and the sender label below.
        data = service.GetDataForPrintNo()
        service.SetPrintNoControl_Ittai(data, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)

        '差出人郵便番号
        With Ucl420107H02P01V01_Value_051
            ' The sender place name is derived from the fetched data together with the sender zip
            ' held in control 051.
            .lblSashidashiten_nm.Text = ServiceBase.GetSashidashiten(data, .SashidashiZip)
        End With
    End Sub
#End Region


    ''' <summary>
    ''' Opens the product dialog, writes the chosen set-product code and name, and rebuilds the
    ''' set-detail grid from that code.
    ''' </summary>
    Private Sub btnSetshohin_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '商品選択ボタン押下時処理
        Dim childForm As SubNameSelForm = New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TYPE_SHOHIN)
        With Me.Ucl420107H02P01V01_Value_151
            ' On any result other than OK, the code, name and grid are left as they were; only
            ' SetView below still runs.
            If childForm.ShowDialog() = DialogResult.OK Then
                .txtSetshohin_cd.Text = childForm.RecodeData.code
                .lblSetshohin_nm.Text = childForm.RecodeData.name

                'セット選択明細のクリア
                Me.Ucl420107H02P01V01_Value_171.SetView(False)

                'セット商品を反映
                Dim dtSetShohin As DataTable
                ' The detail view is cleared before the new set rows are bound, so rows from a
                ' previous set do not remain.
                dtSetShohin = T070GrpPdtMst.GetSetShohinData(.txtSetshohin_cd.Text)

                ' 消費税率区分にコード名称の先頭値を設定する
                Dim row As DataRow
                For Each row In dtSetShohin.Rows
                    If DBHelper.GetString(row("tax_rate_kbn")).Trim() = "" Then
                        ' A blank tax-rate class is filled with the code_no of the first row of
                        ' the sorted tax-rate code list. Rows(0) throws when that list is empty,
                        ' so at least one code row is needed whenever a blank appears.
                        row("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim()
                    End If
                Next

                ' The modified table becomes the grid source, so the filled-in tax classes are
                ' what the grid shows.
                Me.Ucl420107H02P01V01_Value_171.frgGrid.DataSource = dtSetShohin
            End If
            ' SetView runs whether or not the dialog returned OK, refreshing control 151 either
            ' way.
            .SetView()
        End With
        ' The dialog is disposed only after its RecodeData has been read.
        childForm.Dispose()
    End Sub


    ''' <summary>
    ''' Selecting a delivery group code locks the delivery zip input, because freight cannot be
    ''' calculated for a group.
    ''' </summary>
    Private Sub btnTodoke_group_cd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        'お届け先グループボタン押下時処理
        With Me.Ucl420107H02P01V01_Value_141
            ' The dialog is opened with the TYPE_KIJI type, and its code/name result fills the
            ' group fields.
            Dim childForm As SubNameSelForm = New SubNameSelForm(SubNameSelForm.DIALOG_TYPE.TYPE_KIJI)
            If childForm.ShowDialog() = DialogResult.OK Then
                .txtTodoke_group_cd.Text = childForm.RecodeData.code
                .lblTodoke_group_nm.Text = childForm.RecodeData.name

                '郵便番号を非活性にする
                Me.Ucl420107H02P01V01_Value_041.SetControls(False)

                Dim snBody As String = "お届け先グループコード入力時は運賃計算できません。"
                ' This is shown after the zip controls are disabled, and only on OK.
                MessageBox.Show(snBody, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
            ' Disposal happens after both outcomes, inside the With block.
            childForm.Dispose()
        End With
    End Sub

    Private Sub btnTodoke_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '---------------------------------------------------------------
        '2017/06/07 PG_ID2393290対応 START
        '差出人選択ボックスに値が設定されている場合、
        '入力された会員ID、PCID、ワークステーションIDを次処理に渡す
        '---------------------------------------------------------------
        '処理の流れ
        '差出人選択ボックスに値が設定されている場合、
        '入力された会員ID、PCID、ワークステーションIDを次処理に渡す
        '---------------------------------------------------------------

        'お届け先顧客ボタン押下時処理
        Dim childForm As New SubCliMstForm("2")
        ' sahi receives the split sender-combo value and is used only when that value is
        ' non-empty.
        Dim sahi() As String

        'PG_ID2393290対応 ADD START
        Dim comment As String = Byd.Connection.DBHelper.GetString(Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        ' The combo value is a comma-separated triple read as member ID, PC ID and user ID;
        ' "a,b,c" sends a, b and c to the dialog. A value with fewer than three parts throws at
        ' sahi(1) or sahi(2).
        If Not comment.Equals(String.Empty) Then
            sahi = comment.Split(","c)
            childForm.saki_com_member_id = sahi(0)      '会員ＩＤ
            childForm.saki_com_pc_id = sahi(1)          'ＰＣＩＤ
            childForm.saki_login_user_id = sahi(2)      'ユーザーID
        End If
        'PG_ID2393290対応 ADD E N D

        Dim record As T070CliMst.ProductRow = Nothing

        ' The dialog is built with "2" for the delivery side; record is read only after OK.
        If childForm.showSubDialog(record) = DialogResult.OK Then

            ' 顧客マスタからデータを設定
            Ucl420107H02P01V01_Value_041.SetKokyakuData(record)
            ' お届け先系_記事と差出人系_記事の設定処理
            service.SetKiji(record.kiji1, record.kiji2)


            '初期フォーカス設定
            Dim row As DataRow = T070SysControl.FindByPrimaryKey()
            ' When no system-control row is found, the cursor is left where it is.
            If Not row Is Nothing Then

                ' field7 = "1" moves the cursor to the delivery telephone box; any other value
                ' moves it to the requester key-code box.
                If DBHelper.GetString(row.Item("field7")) = "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_tel, 2)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_key_cd, 1)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the delivery-customer handler, but the dialog is built with "1" and the result
    ''' fills the requester control 051.
    ''' </summary>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '---------------------------------------------------------------
        '2017/06/07 PG_ID2393290対応 START
        '差出人選択ボックスに値が設定されている場合、
        '入力された会員ID、PCID、ワークステーションIDを次処理に渡す
        '---------------------------------------------------------------
        '処理の流れ
        '差出人選択ボックスに値が設定されている場合、
        '入力された会員ID、PCID、ワークステーションIDを次処理に渡す
        '---------------------------------------------------------------

        'ご依頼人顧客ボタン押下時処理
        Dim childForm As New SubCliMstForm("1")
        ' Split from the same sender combo as above, with the same three-part requirement.
        Dim sahi() As String

        'PG_ID2393290対応 ADD START
        Dim comment As String = Byd.Connection.DBHelper.GetString(Ucl420107H02P01V01_Value_11_011.cmbSaki_com_member_id.SelectedValue)
        If Not comment.Equals(String.Empty) Then
            sahi = comment.Split(","c)
            childForm.saki_com_member_id = sahi(0)      '会員ＩＤ
            childForm.saki_com_pc_id = sahi(1)          'ＰＣＩＤ
            childForm.saki_login_user_id = sahi(2)      'ユーザーID
        End If
        'PG_ID2393290対応 ADD E N D

        Dim record As T070CliMst.ProductRow = Nothing

        ' On OK the requester data and both article fields are set; on any other result nothing
        ' changes.
        If childForm.showSubDialog(record) = DialogResult.OK Then

            ' ご依頼人の設定
            Ucl420107H02P01V01_Value_051.SetKokyakuData(record)
            ' お届け先系_記事と差出人系_記事の設定処理
            service.SetKiji(record.kiji1, record.kiji2)
            '初期フォーカス設定
            Dim row As DataRow = T070SysControl.FindByPrimaryKey()
            If Not row Is Nothing Then

                ' field4 = "1" moves the cursor to the requester telephone box; any other value
                ' moves it to the first article name.
                If DBHelper.GetString(row.Item("field4")) = "1" Then
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_051.txtGoirai_kokyaku_tel, 2)
                Else
                    ServiceBase.SetCursor(Ucl420107H02P01V01_Value_061.txtKiji1_nm, 1)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws control 07_021 from the current template data, then decides whether rdoHorei_sbt2
    ''' may be chosen.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn(ByVal sender As Object, ByVal e As EventArgs)
        '----------------------------------------------------------------------
        'PG_ID2419090_対応 ADD START
        '----------------------------------------------------------------------
        '発送予定取引データの取得
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The instance made by New is replaced at once by the template data from the service.
        data = service.GetTemplateData()
        Ucl420107H02P01V01_Value_07_021.SetView(data)

        '所属機関取引情報_冷凍・冷蔵：末端の抑止解除権限(1:有り) AndAlso　所属機関取引情報_冷凍・冷蔵区分:要冷凍(1:有り) AndAlso　手入力区分（1：セキュリティ設定未入力）の場合
        With Ucl420107H02P01V01_Value_07_021
            '所属機関取引情報_冷凍・冷蔵：末端の抑止解除権限(1:あり)
            Dim bAttachFlag As Boolean
            ' The permission flag is looked up by the member ID and PC ID in the template header.
            bAttachFlag = T070MemberDic.GetFrzUtlPbyFlg(data.Head.saki_com_member_id, data.Head.saki_com_pc_id)
            ' sbt2 is enabled only when the permission flag is true and security sbt0 is checked.
            ' In every other case it is disabled, and a check on it is moved to sbt0 so no
            ' disabled option stays selected.
            If bAttachFlag Then
                If Ucl420107H02P01V01_Value_02_021.rdoKakitome_security_sbt0.Checked = True Then
                    '手入力区分（0：パスワードを設定をしない場合）
                    '返礼・サンプル状態区分：無0(チェックされていない場合) を使用可
                    .rdoHorei_sbt2.Enabled = True
                Else
                    '手入力区分（1：セキュリティ設定未入力）の場合
                    '返礼・サンプル状態区分：無0(チェックされていない場合) を使用不可とする
                    .rdoHorei_sbt2.Enabled = False
                    If .rdoHorei_sbt2.Checked = True Then
                        .rdoHorei_sbt0.Checked = True
                    End If
                End If
            Else
                '返礼・サンプル状態区分：無0(チェックされていない場合) を使用不可とする
                .rdoHorei_sbt2.Enabled = False
                If .rdoHorei_sbt2.Checked = True Then
                    .rdoHorei_sbt0.Checked = True
                End If
            End If
            '---------------------------------------------------------------
            'JT-705_運賃甲又は乙：乙選択の場合
            '---------------------------------------------------------------
            If Ucl420107H02P01V01_Value_02_021.rdo_Jyuryo_sbt1.Checked Then
                '指定場所ダイレクトは選択不可とする
                .rdoHorei_sbt2.Enabled = False
            End If

        End With
        '----------------------------------------------------------------------
        'PG_ID2419090_対応 ADD E N D
        '----------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Refreshes only the information area 031 from the current template data.
    ''' </summary>
    Public Sub SetHikikaekin_syuyaku_kbn1(ByVal sender As Object, ByVal e As EventArgs)
        'PG_ID2393290対応 ADD START
        '発送予定取引データの取得
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data = service.GetTemplateData()
        Ucl420107H02P01V01_Value_031.SetView(data)
        'PG_ID2393290対応 ADD E N D
    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

        Dim dataTemplate As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The template data is read once here and used for every check and for the lock key below.
        dataTemplate = service.GetTemplateData()
        ' 情報表示部
        Ucl420107H02P01V01_Value_031.SetView(dataTemplate)
        ' PG_IDB2403010-001_01_3対応
        '-------------------------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------------------------
        If Not Utility.Core.ReplaceNullValueAsString(dataTemplate.Head.syuyaku_kanri_no, String.Empty).Equals(String.Empty) Then
            '　連の場合、発送予定入力ができない旨メッセージを表示
            MessageBox.Show(MessageManger.GetMessage("E0742019061"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '-------------------------------------------------------------------------------------------------
        '検証01：お届け先住所グループチェック
        If CheckGroup() = False Then
            ' CheckGroup is expected to report its own failure, since this path shows nothing
            ' before exiting.
            Exit Sub
        End If

        '-------------------------------------------------------------------------------------------------
        '検証02：お届け先住所グループによる郵便番号利用不可チェック
        If IsAvailableTodokeAddress(dataTemplate) = False Then
            '郵便番号にフォーカス
            Ucl420107H02P01V01_Value_041.txtTodoke_kokyaku_zip.Focus()
            ' Focus goes to the delivery zip so the user can correct the address the group
            ' rejected.
            Exit Sub
        End If

        '-------------------------------------------------------------------------------------------------
        '2017/07/19 PG_ID2393110対応 START
        '指定場所ダイレクトを選択した場合指定場所配送基準表より算出された第1希望舎～第5希望舎から、
        '選択された希望場所が一組のみの場合、デフォルトとする
        '-------------------------------------------------------------------------------------------------
        service.ShiteibasyoCheck()
        '2017/07/19 PG_ID2393110対応 END

        '2017/08/08 PG_ID2394380対応 START
        '指定場所ダイレクトの第１希望舎が設定されていない場合メッセージ出力
        If Ucl420107H02P01V01_Value_081.chkShiteibasyo_Flg.Checked = True Then
            ' Only checked when delivery-place direct is on; an empty first wish aborts the
            ' submit.
            If Ucl420107H02P01V01_Value_081.cmbShiteibasyo_kibou1.SelectedValue = "" Then
                'メッセージ設定
                Dim message As String = MessageManger.GetMessage("E0742019009", New String() {"指定場所ダイレクトの第1希望"})
                'メッセージ出力
                MessageBox.Show(message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                '処理を中断する
                Exit Sub
            End If
        End If

        '　2017/10/02 ADD PG_ID2396250対応 ---------------------------------------------- START
        Dim itemExists As Boolean = False
        ' itemExists becomes True at the first detail row with a non-blank product name. For rows
        ' blank, blank and "X", the loop stops at the third row. With no rows, or all rows blank,
        ' it stays False.
        If dataTemplate.Detail IsNot Nothing AndAlso dataTemplate.Detail.Count > 0 Then
            Dim tplTRow As T070DpcPlnTrxBDw
            For Each tplTRow In dataTemplate.Detail
                If DBHelper.GetString(tplTRow.m_Detail.shohin_nm) = String.Empty Then
                    itemExists = False
                Else
                    itemExists = True
                    Exit For
                End If
            Next
        End If

        If Not itemExists Then
            Dim answer As DialogResult
            ' With no named product, the user decides: No aborts, and Yes continues without any
            ' item.
            answer = MessageBox.Show(MessageManger.GetMessage("I0742010052"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If answer = DialogResult.No Then
                Exit Sub
            End If
        End If
        '　2017/10/02 ADD PG_ID2396250対応 ---------------------------------------------- END

        '処理前の運賃計算
        CalculateUnchin()

        '-----------------------------------------------------------------------------------------------
        '重複チェック
        If SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The flag is set just before Try so that Finally clears it on every path from here,
        ' including the lock failure and exceptions. Exits before this line never touch it.
        SubKanshiMsgForm.ExecuteExists = True
        Try

            '-----------------------------------------------------------------------------------------------
            'サブスレッドの起動
            If ProcessMode = 2 Then
                Dim strErrMsg As String = String.Empty
                Dim bRet As Boolean
                '更新対象レコードのロック処理
                bRet = T070XclCtl.LockRec("420107H02P01V01", "05", "2", dataTemplate.Head.kanri_no, dataTemplate.Head.kanri_no, strErrMsg)
                If Not bRet Then
                    MessageBox.Show(strErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' This exit still runs Finally, which clears the guard and calls UnLockRec.
                    Exit Sub
                End If
            End If

            '-----------------------------------------------------------------------------------------------
            Dim yesNoResult As Boolean

            yesNoResult = False
            ' When confirmation prompts are turned off, the save goes ahead without asking. When
            ' they are on, any mode other than 1 or 2 leaves yesNoResult False and nothing is
            ' saved.
            If SystemContext.AllowConfirmMsg() Then
                Select Case ProcessMode
                    Case 1
                        yesNoResult = (MessageBox.Show(MessageManger.GetMessage("I0742010009", New String() {"発送予定入力データ"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                    Case 2
                        yesNoResult = (MessageBox.Show(MessageManger.GetMessage("I0742010010", New String() {"発送予定入力データ"}), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK)
                End Select
            Else
                yesNoResult = True
            End If

            If yesNoResult Then
                Dim ret As Boolean = False
                Select Case ProcessMode
                    Case 1
                        ' Mode 1 inserts and mode 2 updates. For any other mode ret stays False
                        ' and no completion message appears.
                        ret = service.InsertData()
                    Case 2
                        ret = service.UpdateData()
                End Select
                If ret = True Then
                    '-----------------------------------------------------------------------------------------------
                    '登録の場合
                    MessageBox.Show(MessageManger.GetMessage("I0742010013", New String() {"発送予定入力データ"}), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)


                    '-----------------------------------------------------------------------------------------------
                    'ボタンパラメータによる処理の決定
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.Login) AndAlso ProcessMode = 1 Then
                        '初期化
                        service.InitFlg = True
                        '項目クリア(初期化)
                        MyBase.ClearControlsValue()
                        '初期化処理終了
                        service.InitFlg = False

                        ' 差出人情報エリアと発送予定取引ヘッダー情報エリアのテキストボックス使用不可、ドロップダウン一部使用不可
                        ' ドロップダウン一部取得・値設定
                        service.ClearLoginView()

                        'ボタン状態設定
                        fnc.SetControlStatus(ProcessMode)

                        'タブの1ページ目へ移動
                        NowGroup = 1
                        ' NowGroup is set before SetGroupStatus so the form returns to its first
                        ' tab group.
                        fnc.SetGroupStatus(NowGroup)

                        '---------------------------------------------------------------
                        'ヘッダエリアのクリア
                        '---------------------------------------------------------------
                        service.ClearHeadData(Me)

                        '---------------------------------------------------------------
                        'テンプレート区分を取得、設定
                        '---------------------------------------------------------------
                        '発送予定作成規定リストの取得
                        Dim dtTemplate As DataTable
                        ' Reloads the template list for "2"/"05". A default template is chosen
                        ' only when the list has rows.
                        dtTemplate = T070DTplpcPlnTrxHer.GetTemplateList("2", "05")
                        cmbTemplate.DataSource = dtTemplate
                        If dtTemplate.Rows.Count > 0 Then
                            service.InitializeDefaultTemplateNo(cmbTemplate, "05", String.Empty)
                        End If

                        '先頭項目にフォーカスを当てる
                        ScrollToControl(Ucl420107H02P01V01_Value_01_011)

                        Dim defaultNo As String = String.Empty
                        ' SetDefaultDetailData and the date focus run only when defaultNo is
                        ' non-empty after this call.
                        service.InitializeDefaultTemplateNo(cmbTemplate, "05", defaultNo)
                        If Not String.IsNullOrEmpty(defaultNo) Then
                            SetDefaultDetailData()
                            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.SetFocus()
                        End If

                    End If
                    ' LoginAndClose closes the form after any successful save, in insert or update
                    ' mode.
                    If btnSubmit.Parameter = DBHelper.GetString(ButtonParameter.LoginAndClose) Then
                        '親画面を閉じる
                        Me.Close()
                    End If

                End If
            End If

        Catch ex As Exception
            ' The exception is passed on to the caller, after Finally has run.
            Throw ex
        Finally
            ' Runs on every path after the guard was set, so a later submit is not blocked by a
            ' stale flag.
            SubKanshiMsgForm.ExecuteExists = False

            Dim strErrMsg As String = String.Empty
            Dim bRet As Boolean
            '更新対象レコードのロック解除
            bRet = T070XclCtl.UnLockRec("420107H02P01V01", "05", strErrMsg)
            If Not bRet Then
                MessageBox.Show(strErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub
End Class
