' A user control holding the requester entry fields: code, phone, postal code, three address
' lines, two name lines, honorific, mail address and delivery-complete mail flag. On load it fills
' the honorific list and records which controls belong to each field. Callers fill the fields from
' a customer row (SetKokyakuData) or from saved header data (SetInitData). Buttons convert between
' postal code and address or open an address-selection dialog, then place the cursor on the most
' specific filled name or address box. Lookup results are mostly written only into enabled boxes,
' so fields locked by the screen keep their values.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class ucl420107H02P01V01_Value_05
    ''' <summary>差出地域郵便番号</summary>
    Public SashidashiZip As String = String.Empty
#Region "イベント"
    ''' <summary>
    ''' Builds the honorific list, then fills m_hsControl and m_Controls; both must be ready before
    ''' other code uses them to find a field's controls.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In the designer the child controls and lookup data are not set up for runtime, so all
        ' setup is skipped.
        If Me.DesignMode = True Then Exit Sub
        '敬称区分のDDL生成
        Me.cmbGoirai_keisho_kbn.SetItems(True)
        ' Selects the second entry only when there are at least two, e.g. with 3 items index 1 is
        ' chosen; with a single item the default selection stays.
        If Me.cmbGoirai_keisho_kbn.Items.Count > 1 Then
            Me.cmbGoirai_keisho_kbn.SelectedIndex = 1
        End If
        '依頼主画面コントロール制御処理生成
        Me.m_hsControl = New Hashtable
        Dim lst As List(Of Control)
        lst = New List(Of Control)
        '依頼主情報グループ
        m_hsControl("goirai_kokyaku_key_cd") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku_key_cd, Me.btnGoirai_kokyaku})
        '利用者と同一
        m_hsControl("goirai_riyo_doitsu_kbn") = New List(Of Control)(New Control() {Me.chkGoirai_riyo_doitsu_kbn})

        ' A fresh list is made before each reuse of lst; adding to the old list would also change
        ' the entry already stored under the previous key.
        lst = New List(Of Control)
        lst.Add(Me.txtGoirai_kokyaku_tel)
        '電話番号
        m_hsControl("goirai_kokyaku_tel") = lst

        lst = New List(Of Control)
        lst.Add(Me.txtGoirai_kokyaku_zip)
        lst.Add(Me.btnZipToAdr)
        lst.Add(Me.btnAdrToZip)
        '依頼主郵便番号
        m_hsControl("goirai_kokyaku_zip") = lst

        '依頼主住所1
        m_hsControl("goirai_kokyaku_adr1") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku_adr1, Me.btnGoirai_kokyaku_adr})
        '依頼主住所2
        m_hsControl("goirai_kokyaku_adr2") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku_adr2, Me.btnGoirai_kokyaku_adr})
        '依頼主住所3
        m_hsControl("goirai_kokyaku_adr3") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku_adr3, Me.btnGoirai_kokyaku_adr})

        '依頼主名1
        m_hsControl("goirai_kokyaku1_nm") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku1_nm})
        '依頼主名2
        m_hsControl("goirai_kokyaku2_nm") = New List(Of Control)(New Control() {Me.txtGoirai_kokyaku2_nm})
        '敬称区分
        m_hsControl("goirai_keisho_kbn") = New List(Of Control)(New Control() {Me.cmbGoirai_keisho_kbn})


        'メールアドレス
        m_hsControl("goirai_mail1_adr") = New List(Of Control)(New Control() {Me.txtGoirai_mail1_adr})

        'お届け完了メール	
        m_hsControl("goirai_todokemail_kbn") = New List(Of Control)(New Control() {Me.rdoGoirai_todokemail_kbn0, Me.rdoGoirai_todokemail_kbn1, Me.pnlGoirai_todokemail_kbn})

        'コントロールの初期値を設定
        m_Controls.Add(Me.txtGoirai_kokyaku_key_cd)
        ' Unlike m_hsControl, m_Controls lists only the input controls themselves, with no buttons
        ' or panel, and the two mail radio buttons are separate entries.
        m_Controls.Add(Me.chkGoirai_riyo_doitsu_kbn)
        m_Controls.Add(Me.txtGoirai_kokyaku_tel)
        m_Controls.Add(Me.txtGoirai_kokyaku_zip)
        m_Controls.Add(Me.txtGoirai_kokyaku_adr1)
        m_Controls.Add(Me.txtGoirai_kokyaku_adr2)
        m_Controls.Add(Me.txtGoirai_kokyaku_adr3)
        m_Controls.Add(Me.txtGoirai_kokyaku1_nm)
        m_Controls.Add(Me.txtGoirai_kokyaku2_nm)
        m_Controls.Add(Me.cmbGoirai_keisho_kbn)
        m_Controls.Add(Me.txtGoirai_mail1_adr)
        m_Controls.Add(Me.rdoGoirai_todokemail_kbn0)
        m_Controls.Add(Me.rdoGoirai_todokemail_kbn1)

    End Sub
#End Region

#Region "依頼主画面・関数"
    ''' <summary>
    ''' 顧客データ設定
    ''' </summary>
    ''' <param name="ProductRow">顧客データ</param>
    Public Sub SetKokyakuData(ByVal ProductRow As T070CliMst.ProductRow)
        '入力可能な項目のみ上書きする。
        If Me.txtGoirai_kokyaku_key_cd.Enabled = True Then Me.txtGoirai_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        ' Each box is overwritten only while enabled, so a disabled field keeps what it already
        ' shows even when the row has a different value.
        If Me.txtGoirai_kokyaku_tel.Enabled = True Then Me.txtGoirai_kokyaku_tel.Text = ProductRow.kokyaku_tel
        If Me.txtGoirai_kokyaku_zip.Enabled = True Then Me.txtGoirai_kokyaku_zip.Text = ProductRow.kokyaku_zip
        If Me.txtGoirai_kokyaku_adr1.Enabled = True Then Me.txtGoirai_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        If Me.txtGoirai_kokyaku_adr2.Enabled = True Then Me.txtGoirai_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        If Me.txtGoirai_kokyaku_adr3.Enabled = True Then Me.txtGoirai_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        If Me.txtGoirai_kokyaku1_nm.Enabled = True Then Me.txtGoirai_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        If Me.txtGoirai_kokyaku2_nm.Enabled = True Then Me.txtGoirai_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        ' A blank honorific in the row leaves the current selection alone instead of selecting a
        ' value the list may not hold; And evaluates both sides.
        If Me.cmbGoirai_keisho_kbn.Enabled = True And DBHelper.GetString(ProductRow.keisho_kbn) <> "" Then Me.cmbGoirai_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        If Me.txtGoirai_mail1_adr.Enabled = True Then Me.txtGoirai_mail1_adr.Text = ProductRow.mail1_adr
        ' Only the first radio button's Enabled state gates both buttons; "1" checks the second,
        ' and any other value, including empty, checks the first.
        If Me.rdoGoirai_todokemail_kbn0.Enabled = True Then
            If ProductRow.todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            Else
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            End If
        End If
    End Sub

    '''<summary>
    '''郵便ボタン処理
    '''</summary>
    Private Sub btnZipToAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click
        ' Normalizes the typed postal code, looks up its address, writes the code and address into
        ' the form and then moves the cursor, so the user continues typing after the filled text.
        Dim EntityData As Entity.T021PostalCodeList.PostalRow
        Dim dtSysCon As DataRow
        Dim EditZip As String


        ' Hyphens and underscores are stripped, e.g. "100-0001" becomes "1000001"; a box holding
        ' only those characters becomes empty.
        EditZip = Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
        EntityData = New Entity.T021PostalCodeList.PostalRow

        'ご依頼主郵便番号の再チェック
        If EditZip = String.Empty Then
            ' An empty code shows an error, returns focus to the zip box and leaves every field
            ' unchanged.
            MessageBox.Show(MessageManger.GetMessage("I0742010206"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtGoirai_kokyaku_zip.Focus()
            Exit Sub
        Else
            '変換処理・郵便番号から住所へ
            EntityData = JISUtility.ConvertZipToJis(Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))
            '取得住所がゼロの場合には実行しない
            If DBHelper.GetString(EntityData.AllPfcNme).Trim = String.Empty Then
                ' A blank AllPfcNme counts as no match; leaving here keeps the typed code and
                ' address as they are.
                Exit Sub
            End If
        End If

        '取得した郵便番号が空でない場合、上書きする
        If Not (EntityData.PslNum = String.Empty) Then
            ' The code returned by the lookup replaces the typed one, so the box shows the
            ' normalized form.
            Me.txtGoirai_kokyaku_zip.Text = EntityData.PslNum
        End If
        ' The address and both name boxes go to SetAddressDataForce; no Enabled check is made
        ' here, unlike the other handlers in this class.
        ServiceBase.SetAddressDataForce(EntityData, Me.txtGoirai_kokyaku_adr1, Me.txtGoirai_kokyaku_adr2, _
                       Me.txtGoirai_kokyaku_adr3, Me.txtGoirai_kokyaku1_nm, Me.txtGoirai_kokyaku2_nm)

        ' The cursor moves only when the system-control row is found. The order is name 2, name 1,
        ' address 3, address 2, address 1: e.g. name 1 "ABC" with name 2 empty puts it in name 1,
        ' and both names empty with only address 2 filled puts it in address 2.
        dtSysCon = Entity.T070SysControl.FindByPrimaryKey
        '上書き後のカーソル設定
        If Not dtSysCon Is Nothing Then
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    'ご依頼主名（漢字２）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
                    Exit Sub
                Else
                    'ご依頼主名（漢字１）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
                    Exit Sub
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    'ご依頼主住所３
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
                    Exit Sub
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    'ご依頼主住所２
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
                    Exit Sub
                Else
                    'ご依頼主住所１
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    '''<summary>
    '''住所ボタン処理
    '''</summary>
    Private Sub btnAdrToZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click
        ' Works in two stages: first SearchJisBridge.ShrJIS_GetZip using phone and address, then,
        ' if that gives no code, JISUtility.ConvertJisToZip, which can also rewrite the address
        ' and name fields.
        Dim dtSysCon As DataRow
        Dim EntitySource As Entity.T021PostalCodeList.PostalRow
        Dim sZipNum As String


        EntitySource = New Entity.T021PostalCodeList.PostalRow
        sZipNum = String.Empty

        ' sZipNum starts empty and is read after the call, so a blank or whitespace result means
        ' the first stage found nothing.
        Call SearchJisBridge.ShrJIS_GetZip(Me.txtGoirai_kokyaku_tel.Text.Trim, Me.txtGoirai_kokyaku_adr1.Text.Trim, Me.txtGoirai_kokyaku_adr2.Text.Trim, Me.txtGoirai_kokyaku_adr3.Text.Trim, sZipNum)

        '住所→郵便番号データが取得できた場合
        If sZipNum.Trim <> String.Empty Then
            ' On first-stage success only the zip box changes, and the cursor moves by the same
            ' priority without the system-control lookup; the method then ends.
            Me.txtGoirai_kokyaku_zip.Text = sZipNum
            '上書き後のカーソル設定
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    'ご依頼主名（漢字２）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
                    Exit Sub
                Else
                    'ご依頼主名（漢字１）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
                    Exit Sub
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    'ご依頼主住所３
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
                    Exit Sub
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    'ご依頼主住所２
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
                    Exit Sub
                Else
                    'ご依頼主住所１
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
                    Exit Sub
                End If
            End If

            Exit Sub
        End If

        '郵便番号欄ブランク
        Me.txtGoirai_kokyaku_zip.Text = String.Empty

        '依頼主変換処理・住所から郵便番号へ
        EntitySource = JISUtility.ConvertJisToZip(Me.txtGoirai_kokyaku_adr1.Text.Trim, _
                                 Me.txtGoirai_kokyaku_adr2.Text.Trim, _
                                 Me.txtGoirai_kokyaku_adr3.Text.Trim)

        ' The zip box was blanked just above, so it stays empty when the conversion gives no code
        ' or the box is disabled.
        If Me.txtGoirai_kokyaku_zip.Enabled = True Then
            If Not (DBHelper.GetString(EntitySource.PslNum) = "") Then
                Me.txtGoirai_kokyaku_zip.Text = EntitySource.PslNum
                Me.txtGoirai_kokyaku_adr1.Text = EntitySource.AllPfcNme.Trim
                Me.txtGoirai_kokyaku_adr2.Text = EntitySource.D20CtyDivWadTwnVlgNme.Trim
                Me.txtGoirai_kokyaku_adr3.Text = EntitySource.LclAdrNme.Trim & EntitySource.D62AzaChoumeNme.Trim
            End If
        End If
        '依頼主住所・変換後
        If (DBHelper.GetString(EntitySource.Kokyaku_adr1) & _
            DBHelper.GetString(EntitySource.Kokyaku_adr2) & _
            DBHelper.GetString(EntitySource.Kokyaku_adr3)) <> String.Empty Then
            ' This step runs after the split above, so non-empty Kokyaku_adr values win over it;
            ' each box is written only if enabled.
            If Me.txtGoirai_kokyaku_adr1.Enabled = True Then Me.txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(EntitySource.Kokyaku_adr1)
            If Me.txtGoirai_kokyaku_adr2.Enabled = True Then Me.txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(EntitySource.Kokyaku_adr2)
            If Me.txtGoirai_kokyaku_adr3.Enabled = True Then Me.txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(EntitySource.Kokyaku_adr3)
        End If
        ' A non-blank LrgLotCliNme becomes name 1 and name 2 is cleared, so no old second line
        ' stays next to the new name.
        If Not (DBHelper.GetString(EntitySource.LrgLotCliNme)).Trim() = "" Then
            If Me.txtGoirai_kokyaku1_nm.Enabled = True Then Me.txtGoirai_kokyaku1_nm.Text = EntitySource.LrgLotCliNme
            If Me.txtGoirai_kokyaku2_nm.Enabled = True Then Me.txtGoirai_kokyaku2_nm.Text = String.Empty
        End If


        ' Same cursor priority as the zip button; with no system-control row the cursor is left
        ' where it was.
        dtSysCon = Entity.T070SysControl.FindByPrimaryKey
        '上書き後のカーソル設定
        If Not dtSysCon Is Nothing Then
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    'ご依頼主名（漢字２）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
                    Exit Sub
                Else
                    'ご依頼主名（漢字１）
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
                    Exit Sub
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    'ご依頼主住所３
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
                    Exit Sub
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    'ご依頼主住所２
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
                    Exit Sub
                Else
                    'ご依頼主住所１
                    ServiceBase.SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
                    Exit Sub
                End If
            End If
        End If

    End Sub

    '''<summary>
    ''' ご依頼主情報住所参照ボタンのクリックイベント
    '''</summary>
    Private Sub btnGoirai_kokyaku_adr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoirai_kokyaku_adr.Click
        ' Opens the address-selection dialog seeded with the current phone and address text; the
        ' Using block disposes it after the result is read.
        Dim Row As T021PostalCodeList.PostalRow
        Row = New T021PostalCodeList.PostalRow
        '住所選択画面表示
        Using dlg As New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.JIS, Me.txtGoirai_kokyaku_tel.Text, Me.txtGoirai_kokyaku_adr1.Text, Me.txtGoirai_kokyaku_adr2.Text, Me.txtGoirai_kokyaku_adr3.Text)
        If dlg.ShowDialog() = DialogResult.OK Then
            '選択された住所を再設定
            Row = dlg.JISData
            If (Row.AllPfcNme & Row.D20CtyDivWadTwnVlgNme & Row.LclAdrNme & Row.D62AzaChoumeNme) <> "" Then
                If Me.txtGoirai_kokyaku_zip.Enabled = True Then Me.txtGoirai_kokyaku_zip.Text = Row.PslNum
                If Me.txtGoirai_kokyaku_adr1.Enabled = True Then Me.txtGoirai_kokyaku_adr1.Text = Row.AllPfcNme & Row.D20CtyDivWadTwnVlgNme
                If Me.txtGoirai_kokyaku_adr2.Enabled = True Then Me.txtGoirai_kokyaku_adr2.Text = Row.LclAdrNme
                If Me.txtGoirai_kokyaku_adr3.Enabled = True Then Me.txtGoirai_kokyaku_adr3.Text = Row.D62AzaChoumeNme
            End If
            ' Same name rule as the address conversion: a non-blank large-lot name fills name 1
            ' and clears name 2 if they are enabled.
            If Not (DBHelper.GetString(Row.LrgLotCliNme)).Trim() = "" Then
                If Me.txtGoirai_kokyaku1_nm.Enabled = True Then Me.txtGoirai_kokyaku1_nm.Text = Row.LrgLotCliNme
                If Me.txtGoirai_kokyaku2_nm.Enabled = True Then Me.txtGoirai_kokyaku2_nm.Text = String.Empty
            End If
        End If
        End Using
    End Sub

    '''<summary>
    ''' ご依頼主情報電話参照ボタンのクリックイベント
    '''</summary>
    Private Sub btnGoirai_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The phone text goes into an input record and TelCodeUtility.TELCDCALL fills an output
        ' record, whose fields are then copied into the form.
        Dim In_rec_type_Axs_str As New TelCodeUtility.IN_REC_TYPE_AXS_STR
        Dim Out_rec_type_Axs_str As New TelCodeUtility.OUT_REC_TYPE_AXS_STR

        In_rec_type_Axs_str.Telno = Me.txtGoirai_kokyaku_tel.Text
        ' The branch number is fixed at "0", so only the phone number changes the lookup.
        In_rec_type_Axs_str.Tel_Eda = "0"

        '電話 → 郵便番号・依頼主
        TelCodeUtility.TELCDCALL(In_rec_type_Axs_str, Out_rec_type_Axs_str)

        '依頼主
        If Me.txtGoirai_kokyaku_zip.Enabled = True Then Me.txtGoirai_kokyaku_zip.Text = Out_rec_type_Axs_str.Post_No

        '依頼主名１
        If Me.txtGoirai_kokyaku1_nm.Enabled = True Then Me.txtGoirai_kokyaku1_nm.Text = Out_rec_type_Axs_str.Name_Kj

        '依頼主住所１／依頼主住所２
        If Me.txtGoirai_kokyaku_adr1.Enabled = True Then Me.txtGoirai_kokyaku_adr1.Text = Out_rec_type_Axs_str.Adrs1_Kj
        ' Address 3 and name 2 are never written here, so earlier values in them remain after a
        ' phone lookup.
        If Me.txtGoirai_kokyaku_adr2.Enabled = True Then Me.txtGoirai_kokyaku_adr2.Text = Out_rec_type_Axs_str.Adrs2_Kj
    End Sub
#End Region



    ''' <summary>
    ''' Copies saved header values into the form. A Nothing value leaves the box as it is, while an
    ''' empty string clears it. Unlike SetKokyakuData, this writes disabled boxes too.
    ''' </summary>
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        'ご依頼主名（漢字１）
        If Not argData.Head.goirai_kokyaku1_nm Is Nothing Then
            Me.txtGoirai_kokyaku1_nm.Text = argData.Head.goirai_kokyaku1_nm
        End If
        'ご依頼主名（漢字２）
        If Not argData.Head.goirai_kokyaku2_nm Is Nothing Then
            Me.txtGoirai_kokyaku2_nm.Text = argData.Head.goirai_kokyaku2_nm
        End If
        If Not argData.Head.goirai_keisho_kbn Is Nothing Then
            ' A blank honorific is stored as "0" instead of selecting an empty value.
            If argData.Head.goirai_keisho_kbn.Trim = "" Then
                Me.cmbGoirai_keisho_kbn.SelectedValue = "0"
            Else
                Me.cmbGoirai_keisho_kbn.SelectedValue = argData.Head.goirai_keisho_kbn
            End If
        End If
        '依頼主住所１		
        If Not argData.Head.goirai_kokyaku_adr1 Is Nothing Then
            Me.txtGoirai_kokyaku_adr1.Text = argData.Head.goirai_kokyaku_adr1
        End If
        'ご依頼主住所２		
        If Not argData.Head.goirai_kokyaku_adr2 Is Nothing Then
            Me.txtGoirai_kokyaku_adr2.Text = argData.Head.goirai_kokyaku_adr2
        End If
        'ご依頼主住所３		
        If Not argData.Head.goirai_kokyaku_adr3 Is Nothing Then
            Me.txtGoirai_kokyaku_adr3.Text = argData.Head.goirai_kokyaku_adr3
        End If
        ' ご依頼主電話番号
        If Not argData.Head.goirai_kokyaku_tel Is Nothing Then
            Me.txtGoirai_kokyaku_tel.Text = argData.Head.goirai_kokyaku_tel
        End If

        ' ご依頼主郵便番号
        If Not argData.Head.goirai_kokyaku_zip Is Nothing Then
            Me.txtGoirai_kokyaku_zip.Text = argData.Head.goirai_kokyaku_zip
        End If
        '依頼主メールアドレス		
        If Not argData.Head.goirai_mail1_adr Is Nothing Then
            Me.txtGoirai_mail1_adr.Text = argData.Head.goirai_mail1_adr
        End If
        '依頼主コード	
        If Not argData.Head.goirai_kokyaku_key_cd Is Nothing Then
            Me.txtGoirai_kokyaku_key_cd.Text = argData.Head.goirai_kokyaku_key_cd
        End If
        'お届け完了メール
        If Not argData.Head.goirai_todokemail_kbn Is Nothing Then
            ' The first button is checked before the value is tested, so any value other than "0"
            ' or "1", e.g. "", still ends with the first button checked.
            Me.rdoGoirai_todokemail_kbn0.Checked = True
            If argData.Head.goirai_todokemail_kbn = "0" Then
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            ElseIf argData.Head.goirai_todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End If
    End Sub

End Class
