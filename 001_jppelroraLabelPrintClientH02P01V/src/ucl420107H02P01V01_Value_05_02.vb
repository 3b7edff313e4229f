' Serves as the requester block of a label entry form, holding code, phone, postal code, three
' address lines, two names, an honorific combo, a mail address and a delivery-mail radio pair.
' Load fills the combo and registers the inputs in m_hsControl and m_Controls. Values come in from
' a customer master row through SetKokyakuData or from a saved header through SetInitData. The
' zip, address, address-select and phone buttons fill the boxes from lookups.
' SetControlEnableForSyuka switches Enabled on most boxes, and that state decides which boxes
' SetKokyakuData and most lookup steps may overwrite, so call it before filling.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.SearchJisBridge
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class ucl420107H02P01V01_Value_05_02


#Region "宣言"

    ''' <summary>差出保持用(フッタ表示用)</summary>
    Public SashidashiZip As String = String.Empty


#End Region


#Region "イベント"

    ''' <summary>ページロード</summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load also fires when the control is hosted in the designer; leaving here keeps the item
        ' fill and control registration to run time only.
        If Me.DesignMode Then
            Exit Sub
        End If

        'コンボボックス設定
        cmbGoirai_keisho_kbn.SetItems(True)
        ' With more than one item, index 1 becomes the default honorific; with zero or one item
        ' the selection is left as SetItems left it.
        If cmbGoirai_keisho_kbn.Items.Count > 1 Then
            cmbGoirai_keisho_kbn.SelectedIndex = 1
        End If

        ' m_hsControl maps a field key to the controls tied to that field. The zip key carries
        ' both conversion buttons, and each address-line key shares the address-select button, so
        ' code acting on those keys reaches the buttons too. The table is rebuilt on each Load.
        m_hsControl = New Hashtable
        Dim arControls As New List(Of Control)
        m_hsControl("goirai_kokyaku_key_cd") = New List(Of Control)(New Control() {txtGoirai_kokyaku_key_cd})
        m_hsControl("goirai_riyo_doitsu_kbn") = New List(Of Control)(New Control() {chkGoirai_riyo_doitsu_kbn})
        m_hsControl("goirai_syuka_doitsu_kbn") = New List(Of Control)(New Control() {chkGoirai_syuka_doitsu_kbn1})
        arControls = New List(Of Control)
        arControls.Add(txtGoirai_kokyaku_tel)
        m_hsControl("goirai_kokyaku_tel") = arControls
        arControls = New List(Of Control)
        arControls.Add(txtGoirai_kokyaku_zip)
        arControls.Add(btnZipToAdr)
        arControls.Add(btnAdrToZip)
        m_hsControl("goirai_kokyaku_zip") = arControls
        m_hsControl("goirai_kokyaku_adr1") = New List(Of Control)(New Control() {txtGoirai_kokyaku_adr1, btnGoirai_kokyaku_adr})
        m_hsControl("goirai_kokyaku_adr2") = New List(Of Control)(New Control() {txtGoirai_kokyaku_adr2, btnGoirai_kokyaku_adr})
        m_hsControl("goirai_kokyaku_adr3") = New List(Of Control)(New Control() {txtGoirai_kokyaku_adr3, btnGoirai_kokyaku_adr})
        m_hsControl("goirai_kokyaku1_nm") = New List(Of Control)(New Control() {txtGoirai_kokyaku1_nm})
        m_hsControl("goirai_kokyaku2_nm") = New List(Of Control)(New Control() {txtGoirai_kokyaku2_nm})
        m_hsControl("goirai_keisho_kbn") = New List(Of Control)(New Control() {cmbGoirai_keisho_kbn})
        m_hsControl("goirai_mail1_adr") = New List(Of Control)(New Control() {txtGoirai_mail1_adr})
        ' m_Controls receives only input controls, no buttons, including both radio buttons, in
        ' the order added here.
        m_Controls.Add(txtGoirai_kokyaku_key_cd)
        m_Controls.Add(chkGoirai_syuka_doitsu_kbn1)
        m_Controls.Add(txtGoirai_kokyaku_tel)
        m_Controls.Add(chkGoirai_riyo_doitsu_kbn)
        m_Controls.Add(txtGoirai_kokyaku_zip)
        m_Controls.Add(txtGoirai_kokyaku_adr1)
        m_Controls.Add(txtGoirai_kokyaku_adr2)
        m_Controls.Add(txtGoirai_kokyaku_adr3)
        m_Controls.Add(txtGoirai_kokyaku1_nm)
        m_Controls.Add(txtGoirai_kokyaku2_nm)
        m_Controls.Add(cmbGoirai_keisho_kbn)
        m_Controls.Add(txtGoirai_mail1_adr)
        m_Controls.Add(rdoGoirai_todokemail_kbn0)
        m_Controls.Add(rdoGoirai_todokemail_kbn1)

    End Sub

#End Region

#Region "顧客情報ヘッダ設定"
    ''' <summary>
    ''' Copies a customer master row into the boxes, but only into those currently Enabled, so a box
    ''' locked by SetControlEnableForSyuka(False) keeps its present value.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As T070CliMst.ProductRow)

        'ご依頼主コード
        If txtGoirai_kokyaku_key_cd.Enabled Then
            txtGoirai_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        End If

        'ご依頼主電話番号
        If txtGoirai_kokyaku_tel.Enabled Then
            txtGoirai_kokyaku_tel.Text = ProductRow.kokyaku_tel
        End If

        '郵便番号
        If txtGoirai_kokyaku_zip.Enabled Then
            txtGoirai_kokyaku_zip.Text = ProductRow.kokyaku_zip
        End If

        '住所１
        If txtGoirai_kokyaku_adr1.Enabled Then
            txtGoirai_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        End If

        '住所２
        If txtGoirai_kokyaku_adr2.Enabled Then
            txtGoirai_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        End If

        '住所３
        If txtGoirai_kokyaku_adr3.Enabled Then
            txtGoirai_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        End If

        '名称1
        If txtGoirai_kokyaku1_nm.Enabled Then
            txtGoirai_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        End If

        '名称2
        If txtGoirai_kokyaku2_nm.Enabled Then
            txtGoirai_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        End If

        'ご依頼主敬称区分
        If cmbGoirai_keisho_kbn.Enabled = True And DBHelper.GetString(ProductRow.keisho_kbn) <> "" Then
            cmbGoirai_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        End If

        'メールアドレス１
        If txtGoirai_mail1_adr.Enabled Then
            txtGoirai_mail1_adr.Text = ProductRow.mail1_adr
        End If

        'お届け完了メール区分
        If rdoGoirai_todokemail_kbn0.Enabled Then
            If ProductRow.todokemail_kbn = "1" Then
                rdoGoirai_todokemail_kbn1.Checked = True
            Else
                rdoGoirai_todokemail_kbn0.Checked = True
            End If
        End If

    End Sub
#End Region

#Region "ボタンクリック"
    ''' <summary>
    ''' 〒→住所ボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnZipToAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click
        Dim objIntegratedRow As DataRow
        ' Hyphens and underscores are removed, so 123-4567 becomes 1234567, and a box holding only
        ' those characters reduces to an empty string and raises the error below.
        Dim sZipCode As String = txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")
        Dim stPostal As New T021PostalCodeList.PostalRow

        If sZipCode = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("I0742010206"), "エラー", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

            txtGoirai_kokyaku_zip.Focus()
            Exit Sub
        End If

        '一括住所マスタで郵便番号検索を行う
        stPostal = JISUtility.ConvertZipToJis(txtGoirai_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))

        ' A result whose AllPfcNme is blank counts as not found, and the handler ends without a
        ' message, leaving every box unchanged.
        If DBHelper.GetString(stPostal.AllPfcNme).Trim = String.Empty Then
            Exit Sub
        End If

        ''2017/03/10 CHANGE START (H02_所在地務入力)確認依頼書No.24対応
        ''郵便番号を設定する（郵便番号マスタと紐づけする）
        If stPostal.PslNum <> String.Empty Then
            ' When the master returns a code, the box is rewritten with it, so the shown value
            ' follows the master rather than what was typed.
            txtGoirai_kokyaku_zip.Text = stPostal.PslNum
        End If
        ''2017/03/10 CHANGE END (H02_所在地務入力)確認依頼書No.24対応

        Call ServiceBase.SetAddressDataForce(stPostal, _
                                txtGoirai_kokyaku_adr1, _
                                txtGoirai_kokyaku_adr2, _
                                txtGoirai_kokyaku_adr3, _
                                txtGoirai_kokyaku1_nm, _
                                txtGoirai_kokyaku2_nm)

        '画面項目制御マスタ参照
        objIntegratedRow = T070SysControl.FindByPrimaryKey()

        ' Cursor placement happens only when T070SysControl.FindByPrimaryKey returns a row. Focus
        ' goes to the first filled box in the order name 2, name 1, address 3, address 2, address
        ' 1. For example, with both names empty, address 3 empty and address 2 filled, address 2
        ' gets the cursor.
        If Not objIntegratedRow Is Nothing Then
            If txtGoirai_kokyaku1_nm.Text <> "" Or txtGoirai_kokyaku2_nm.Text <> "" Then
                'カーソル制御１回めOK時は入力不能でない郵便番号をフォーカスする
                If txtGoirai_kokyaku2_nm.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If txtGoirai_kokyaku_adr3.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf txtGoirai_kokyaku_adr2.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 住所→〒ボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnAdrToZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click
        Dim objIntegratedRow As DataRow
        Dim stPostal As New T021PostalCodeList.PostalRow
        Dim ZipCode As String = String.Empty
        Dim sAdr1 As String = ""

        '住所1～3をくっつける
        sAdr1 = txtGoirai_kokyaku_adr1.Text.Trim + _
                txtGoirai_kokyaku_adr2.Text.Trim + _
                txtGoirai_kokyaku_adr3.Text.Trim

        stPostal = New T021PostalCodeList.PostalRow
        ZipCode = String.Empty

        '住所変換処理
        SearchJisBridge.ShrJIS_GetZip(txtGoirai_kokyaku_tel.Text.Trim, _
                                      txtGoirai_kokyaku_adr1.Text.Trim, _
                                      txtGoirai_kokyaku_adr2.Text.Trim, _
                                      txtGoirai_kokyaku_adr3.Text.Trim, _
                                      ZipCode)

        ' The bridge takes the trimmed phone and three address lines, and its result is read back
        ' from ZipCode. A non-blank code is written to the zip box even when that box is disabled.
        ' The cursor is placed without the control-master check, and the master lookup below is
        ' skipped.
        If ZipCode.Trim <> String.Empty Then
            txtGoirai_kokyaku_zip.Text = ZipCode

            If txtGoirai_kokyaku1_nm.Text <> "" Or txtGoirai_kokyaku2_nm.Text <> "" Then
                'カーソル制御１回めOK時は入力不能でない郵便番号をフォーカスする
                If txtGoirai_kokyaku2_nm.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If txtGoirai_kokyaku_adr3.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf txtGoirai_kokyaku_adr2.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If

            End If
            Exit Sub
        End If

        ' The box is cleared before the master lookup only while it is enabled. If that lookup
        ' finds nothing, an enabled box ends up empty rather than keeping the earlier value.
        If txtGoirai_kokyaku_zip.Enabled Then
            txtGoirai_kokyaku_zip.Text = String.Empty
        End If

        '郵便番号情報を取得する.
        stPostal = JISUtility.ConvertJisToZip(txtGoirai_kokyaku_adr1.Text.Trim, _
                                              txtGoirai_kokyaku_adr2.Text.Trim, _
                                              txtGoirai_kokyaku_adr3.Text.Trim)

        If txtGoirai_kokyaku_zip.Enabled Then

            If DBHelper.GetString(stPostal.PslNum) <> "" Then
                '住所を設定する
                txtGoirai_kokyaku_zip.Text = stPostal.PslNum

                '2017/03/16 ADD START　H02不具合No.20対応
                txtGoirai_kokyaku_adr1.Text = stPostal.AllPfcNme.Trim
                txtGoirai_kokyaku_adr2.Text = stPostal.D20CtyDivWadTwnVlgNme.Trim
                txtGoirai_kokyaku_adr3.Text = stPostal.LclAdrNme.Trim + stPostal.D62AzaChoumeNme.Trim
                '2017/03/16 ADD END

            End If
        End If

        '住所１～３が読取れた存在している場合、セットする
        If DBHelper.GetString(stPostal.Kokyaku_adr1) & DBHelper.GetString(stPostal.Kokyaku_adr2) & _
           DBHelper.GetString(stPostal.Kokyaku_adr3) <> String.Empty Then
            If txtGoirai_kokyaku_adr1.Enabled Then
                txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(stPostal.Kokyaku_adr1)
            End If
            If txtGoirai_kokyaku_adr2.Enabled Then
                txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(stPostal.Kokyaku_adr2)
            End If
            If txtGoirai_kokyaku_adr3.Enabled Then
                txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(stPostal.Kokyaku_adr3)
            End If
        End If

        'ご依頼主情報名1/ご依頼人情報名2に小分事業所名１を設定
        If DBHelper.GetString(stPostal.LrgLotCliNme).Trim <> String.Empty Then
            ' A non-blank LrgLotCliNme goes into name 1 and clears name 2, each only if that box
            ' is enabled.
            If txtGoirai_kokyaku1_nm.Enabled Then
                txtGoirai_kokyaku1_nm.Text = stPostal.LrgLotCliNme
            End If
            If txtGoirai_kokyaku2_nm.Enabled Then
                txtGoirai_kokyaku2_nm.Text = String.Empty
            End If
        End If

        '画面項目制御マスタ参照
        objIntegratedRow = T070SysControl.FindByPrimaryKey()

        ' Uses the same control-master check and focus order as the zip-to-address handler.
        If Not objIntegratedRow Is Nothing Then
            If txtGoirai_kokyaku1_nm.Text <> "" Or txtGoirai_kokyaku2_nm.Text <> "" Then
                'カーソル制御１回めOK時は入力不能でない郵便番号をフォーカスする
                If txtGoirai_kokyaku2_nm.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If txtGoirai_kokyaku_adr3.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf txtGoirai_kokyaku_adr2.Text <> "" Then
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    Call ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ご依頼主住所選択ボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnGoirai_kokyaku_adr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoirai_kokyaku_adr.Click

        Dim DRow As New T021PostalCodeList.PostalRow

        '郵便番号・住所情報を取得する.
        Dim frm As New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.UpdateFormSearch, txtGoirai_kokyaku_tel.Text, txtGoirai_kokyaku_adr1.Text, txtGoirai_kokyaku_adr2.Text, txtGoirai_kokyaku_adr3.Text)
        ' The selection is applied only on OK. The dialog is disposed afterwards in either case,
        ' and no cursor placement follows.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DRow = frm.JISData
            If DRow.AllPfcNme & DRow.D20CtyDivWadTwnVlgNme & DRow.LclAdrNme & DRow.D62AzaChoumeNme <> String.Empty Then
                If txtGoirai_kokyaku_zip.Enabled Then
                    '住所を設定する
                    txtGoirai_kokyaku_zip.Text = DRow.PslNum
                End If
                If txtGoirai_kokyaku_adr1.Enabled Then
                    txtGoirai_kokyaku_adr1.Text = DRow.AllPfcNme + DRow.D20CtyDivWadTwnVlgNme
                End If

                If txtGoirai_kokyaku_adr2.Enabled Then
                    txtGoirai_kokyaku_adr2.Text = DRow.LclAdrNme
                End If

                If txtGoirai_kokyaku_adr3.Enabled Then
                    txtGoirai_kokyaku_adr3.Text = DRow.D62AzaChoumeNme
                End If
            End If

            'ご依頼主情報名1/ご依頼人情報名2に小分事業所名１を設定
            If DBHelper.GetString(DRow.LrgLotCliNme).Trim <> String.Empty Then
                If txtGoirai_kokyaku1_nm.Enabled Then
                    txtGoirai_kokyaku1_nm.Text = DRow.LrgLotCliNme
                End If
                If txtGoirai_kokyaku2_nm.Enabled Then
                    txtGoirai_kokyaku2_nm.Text = String.Empty
                End If
            End If
        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' ご依頼主電話参照ボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub btnGoirai_kokyaku_tel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The phone text is sent with branch "0" to TELCDCALL. Post_No, Name_Kj, Adrs1_Kj and
        ' Adrs2_Kj are copied into the enabled zip, name 1 and address 1 and 2 boxes, while
        ' address 3 and name 2 are not touched.
        Dim inTelCode As New IN_REC_TYPE_AXS_STR
        Dim outTelCode As New OUT_REC_TYPE_AXS_STR

        inTelCode.Telno = Me.txtGoirai_kokyaku_tel.Text
        inTelCode.Tel_Eda = "0"

        '電話番号住所情報を取得する.
        TelCodeUtility.TELCDCALL(inTelCode, outTelCode)

        If txtGoirai_kokyaku_zip.Enabled Then
            txtGoirai_kokyaku_zip.Text = outTelCode.Post_No
        End If

        If txtGoirai_kokyaku1_nm.Enabled Then
            txtGoirai_kokyaku1_nm.Text = outTelCode.Name_Kj
        End If
        If txtGoirai_kokyaku_adr1.Enabled Then
            txtGoirai_kokyaku_adr1.Text = outTelCode.Adrs1_Kj
        End If
        If txtGoirai_kokyaku_adr2.Enabled Then
            txtGoirai_kokyaku_adr2.Text = outTelCode.Adrs2_Kj
        End If

    End Sub

#End Region

#Region " RECORD "
    ''' <summary>
    ''' ご依頼主の項目制御
    ''' </summary>
    ''' <param name="isEnabled"></param>
    Public Sub SetControlEnableForSyuka(ByVal isEnabled As Boolean)

        ' Only the key code, phone, zip, address and name boxes are switched. The honorific combo,
        ' mail box, radio pair and buttons keep their state, so SetKokyakuData still writes those
        ' fields after a disable.
        txtGoirai_kokyaku_key_cd.Enabled = isEnabled

        txtGoirai_kokyaku_tel.Enabled = isEnabled
        txtGoirai_kokyaku_zip.Enabled = isEnabled
        txtGoirai_kokyaku_adr1.Enabled = isEnabled
        txtGoirai_kokyaku_adr2.Enabled = isEnabled
        txtGoirai_kokyaku_adr3.Enabled = isEnabled
        txtGoirai_kokyaku1_nm.Enabled = isEnabled
        txtGoirai_kokyaku2_nm.Enabled = isEnabled

    End Sub

    ''' <summary>
    ''' 登録選択時、初期表示用データ取得する
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' Each header field is copied only when it is not Nothing, and Enabled is ignored. An
        ' empty string still overwrites its box, while Nothing leaves the box as it was.
        If Not (argData.Head.goirai_kokyaku1_nm Is Nothing) Then
            '名称1
            txtGoirai_kokyaku1_nm.Text = argData.Head.goirai_kokyaku1_nm
        End If
        If Not (argData.Head.goirai_kokyaku2_nm Is Nothing) Then
            '名称2
            txtGoirai_kokyaku2_nm.Text = argData.Head.goirai_kokyaku2_nm
        End If
        If Not (argData.Head.goirai_keisho_kbn Is Nothing) Then
            'ご依頼主敬称区分
            If argData.Head.goirai_keisho_kbn.Trim = "" Then
                cmbGoirai_keisho_kbn.SelectedValue = "0"
            Else
                cmbGoirai_keisho_kbn.SelectedValue = argData.Head.goirai_keisho_kbn '2018/01/31【開発】No.57 ADD
            End If
        End If
        If Not (argData.Head.goirai_kokyaku_adr1 Is Nothing) Then
            '住所１
            txtGoirai_kokyaku_adr1.Text = argData.Head.goirai_kokyaku_adr1
        End If
        If Not (argData.Head.goirai_kokyaku_adr2 Is Nothing) Then
            '住所２
            txtGoirai_kokyaku_adr2.Text = argData.Head.goirai_kokyaku_adr2
        End If
        If Not (argData.Head.goirai_kokyaku_adr3 Is Nothing) Then
            '住所３
            txtGoirai_kokyaku_adr3.Text = argData.Head.goirai_kokyaku_adr3
        End If
        If Not (argData.Head.goirai_kokyaku_tel Is Nothing) Then
            'ご依頼主電話番号
            txtGoirai_kokyaku_tel.Text = argData.Head.goirai_kokyaku_tel
        End If
        If Not (argData.Head.goirai_kokyaku_zip Is Nothing) Then
            '郵便番号
            txtGoirai_kokyaku_zip.Text = argData.Head.goirai_kokyaku_zip
        End If
        If Not (argData.Head.goirai_mail1_adr Is Nothing) Then
            'メールアドレス１
            txtGoirai_mail1_adr.Text = argData.Head.goirai_mail1_adr
        End If
        If Not (argData.Head.goirai_kokyaku_key_cd Is Nothing) Then
            txtGoirai_kokyaku_key_cd.Text = argData.Head.goirai_kokyaku_key_cd
        End If
        If Not (argData.Head.goirai_todokemail_kbn Is Nothing) Then
            ' Radio 0 is checked first whenever the value is present, so a value other than "0" or
            ' "1" ends with radio 0 selected, and "1" then moves the check to radio 1.
            rdoGoirai_todokemail_kbn0.Checked = True
            'お届け完了メール区分
            If argData.Head.goirai_todokemail_kbn = "0" Then
                rdoGoirai_todokemail_kbn0.Checked = True
            ElseIf argData.Head.goirai_todokemail_kbn = "1" Then
                rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End If
    End Sub

#End Region

End Class
