' A collapsible group box for entering a delivery destination: customer code, phone, postal code,
' three address lines, two name lines, honorific, mail address and a post-office hold flag with
' its office. Values come in from a product master row (SetKokyakuData), a history dialog
' (btnRireki) or an initial data record (SetInitData). The lookup buttons turn a postal code into
' an address and an address into a postal code, then move the cursor. Changing the hold checkbox
' runs CheckKyokudome, which switches the office controls and calls updateShiwakeInformation. That
' method shows sorting data and passes a JIS code to OwnerService, so OwnerService must be
' assigned before any of these paths run.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Public Class ucl420107H02P01V01_Value_04_02
    Inherits Z01I01V01.Controls.CollapseGroupBox

    Public Sub New()
        InitializeComponent()
        ' OwnerService starts as Nothing, and updateShiwakeInformation calls
        ' OwnerService.setTodokeJisCd without a check. The owner must therefore set this property
        ' before the hold checkbox changes or the office search runs.
        OwnerService = Nothing
    End Sub

    Friend Property OwnerService As ServiceBase

    ''' <summary>
    ''' The setup is skipped in the designer. Filling the combo and building the control maps only
    ''' happens at run time.
    ''' </summary>
    Private Sub otodoke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            '敬称区分
            cmbTodoke_keisho_kbn.SetItems(True)
            ' Index 1 is chosen only when the list has at least two items, so an empty or
            ' single-item list keeps whatever SetItems left selected.
            If cmbTodoke_keisho_kbn.Items.Count > 1 Then
                cmbTodoke_keisho_kbn.SelectedIndex = 1
            End If

            '帳票制御を作成
            Me.m_hsControl = New System.Collections.Hashtable

            'お届け先情報
            Dim lst As New List(Of System.Windows.Forms.Control)
            m_hsControl("todoke_kokyaku_key_cd") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku_key_cd}

            lst = New List(Of System.Windows.Forms.Control)
            lst.Add(Me.txtTodoke_kokyaku_tel)
            m_hsControl("todoke_kokyaku_tel") = lst

            lst = New List(Of System.Windows.Forms.Control)
            lst.Add(Me.txtTodoke_kokyaku_zip)
            lst.Add(Me.btnZipToAdr)
            lst.Add(Me.btnAdrToZip)
            m_hsControl("todoke_kokyaku_zip") = lst

            m_hsControl("todoke_kokyaku_adr1") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku_adr1, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku_adr2") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku_adr2, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku_adr3") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku_adr3, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku1_nm") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku1_nm}
            m_hsControl("todoke_kokyaku2_nm") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_kokyaku2_nm}
            m_hsControl("todoke_keisho_kbn") = New List(Of System.Windows.Forms.Control) From {Me.cmbTodoke_keisho_kbn}
            m_hsControl("todoke_mail1_adr") = New List(Of System.Windows.Forms.Control) From {Me.txtTodoke_mail1_adr}
            m_hsControl("todoke_kyokudome_kbn") = New List(Of System.Windows.Forms.Control) From {Me.chkTodoke_kyokudome_kbn}

            '窓口情報（局留めのみ）
            lst = New List(Of System.Windows.Forms.Control)
            lst.Add(Me.txtTodoke_kyokudome_zip)
            lst.Add(Me.btnSearch)
            m_hsControl("todoke_kyokudome_zip") = lst

            ' Only the input controls are added to m_Controls. The lookup buttons appear only in
            ' the m_hsControl lists.
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_key_cd)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_tel)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_zip)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_adr1)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_adr2)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku_adr3)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku1_nm)
            Me.m_Controls.Add(Me.txtTodoke_kokyaku2_nm)
            Me.m_Controls.Add(Me.cmbTodoke_keisho_kbn)
            Me.m_Controls.Add(Me.txtTodoke_mail1_adr)
            Me.m_Controls.Add(Me.chkTodoke_kyokudome_kbn)

            Me.m_Controls.Add(Me.txtTodoke_kyokudome_zip)

        End If
    End Sub

#Region "データを設定する"
    ''' <summary>
    ''' 表示データを設定する
    ''' </summary>
    ''' <param name="ProductRow">設定データ</param>
    ''' <remarks></remarks>
    Public Sub SetKokyakuData(ByVal ProductRow As T070CliMst.ProductRow)
        'お届け先客コード
        If Me.txtTodoke_kokyaku_key_cd.Enabled Then
            ' Each field below is copied only while its control is enabled, so a disabled section
            ' keeps its current (normally cleared) value.
            Me.txtTodoke_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        End If

        'お届け先電話
        If Me.txtTodoke_kokyaku_tel.Enabled Then
            Me.txtTodoke_kokyaku_tel.Text = ProductRow.kokyaku_tel
        End If

        'お届け先郵便番号
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            Me.txtTodoke_kokyaku_zip.Text = ProductRow.kokyaku_zip
        End If

        'お届け先住所(1)
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            Me.txtTodoke_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        End If

        'お届け先住所(2)
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            Me.txtTodoke_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        End If

        'お届け先住所(3)
        If Me.txtTodoke_kokyaku_adr3.Enabled Then
            Me.txtTodoke_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        End If

        If Me.txtTodoke_kokyaku1_nm.Enabled Then
            Me.txtTodoke_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        End If

        If Me.txtTodoke_kokyaku2_nm.Enabled Then
            Me.txtTodoke_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        End If

        ' The honorific is only replaced when the row has a non-empty value. Otherwise the current
        ' selection, such as the default chosen at load, stays.
        If Me.cmbTodoke_keisho_kbn.Enabled And (DBHelper.GetString(ProductRow.keisho_kbn) <> "") Then
            Me.cmbTodoke_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        End If

        'メールアドレス
        If Me.txtTodoke_mail1_adr.Enabled Then
            Me.txtTodoke_mail1_adr.Text = ProductRow.mail1_adr
        End If

        '局留め区分
        If chkTodoke_kyokudome_kbn.Enabled Then
            ' Only the code "1" checks the box. Any other value, including Nothing, unchecks it. A
            ' change here raises CheckedChanged, which runs CheckKyokudome and recalculates the
            ' sorting information.
            If ProductRow.kyokudome_kbn = "1" Then
                Me.chkTodoke_kyokudome_kbn.Checked = True
            Else
                Me.chkTodoke_kyokudome_kbn.Checked = False
            End If
        End If
    End Sub
#End Region

#Region "住所検索ボタンクリック時処理"
    ''' <summary>
    '''  住所検索ボタンクリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnZipToAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click

        Dim dr As Data.DataRow

        'キーデータ
        Dim zip As String = Me.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")

        '結果データ
        Dim PostalRow As New T021PostalCodeList.PostalRow

        'データが空白の場合、処理を終了
        If zip = String.Empty Then
            ' An empty postal code shows an error message and returns focus to the zip box without
            ' calling the lookup.
            MessageBox.Show(MessageManger.GetMessage("I0742010206", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If

        ' The same cleaned postal code is passed to the JIS lookup.
        PostalRow = JISUtility.ConvertZipToJis(Me.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))

        'JISから取得できない場合、処理を終了する
        If DBHelper.GetString(PostalRow.AllPfcNme).Trim = String.Empty Then
            Exit Sub
        End If

        '取得できた郵便番号を設定する
        If PostalRow.PslNum <> String.Empty Then
            ' The zip box is replaced only when the lookup returned a postal number. Otherwise the
            ' user's entry stays.
            Me.txtTodoke_kokyaku_zip.Text = PostalRow.PslNum
        End If

        '取得できた住所を設定する
        ServiceBase.SetAddressDataForce(PostalRow, Me.txtTodoke_kokyaku_adr1, Me.txtTodoke_kokyaku_adr2, Me.txtTodoke_kokyaku_adr3, Me.txtTodoke_kokyaku1_nm, Me.txtTodoke_kokyaku2_nm)

        ' The cursor only moves when FindByPrimaryKey returns a row. Focus goes to the second name
        ' if it has text, else the first name if it has text, else the last non-empty address
        ' line, falling back to the first address line.
        dr = T070SysControl.FindByPrimaryKey()
        If Not dr Is Nothing Then
            '名称にフォーカスをセットする
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr3, 2)
                ElseIf txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub
#End Region

#Region "郵便番号検索ボタンクリック時処理"
    ''' <summary>
    '''  郵便番号検索ボタンクリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnAdrToZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click

        ' adr is not used further. Each lookup below trims and passes the three address lines
        ' separately.
        Dim adr As String = Me.txtTodoke_kokyaku_adr1.Text.Trim + Me.txtTodoke_kokyaku_adr2.Text.Trim + Me.txtTodoke_kokyaku_adr3.Text.Trim
        Dim adrRow As New T021PostalCodeList.PostalRow

        Dim sBuf As String = String.Empty
        ' The first lookup uses the phone number and the three address lines. sBuf is read back
        ' afterwards as the found postal code.
        Z01I01V01.SearchJisBridge.ShrJIS_GetZip(Me.txtTodoke_kokyaku_tel.Text.Trim _
                              , Me.txtTodoke_kokyaku_adr1.Text.Trim _
                              , Me.txtTodoke_kokyaku_adr2.Text.Trim _
                              , Me.txtTodoke_kokyaku_adr3.Text.Trim _
                              , sBuf)

        ' When this lookup finds a code, the method sets the zip, moves the cursor and exits.
        ' Unlike the later path, this cursor move does not depend on the system control row.
        If sBuf.Trim() <> String.Empty Then
            Me.txtTodoke_kokyaku_zip.Text = sBuf
            'フォーカス移動
            '名称にフォーカスをセットする
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr3, 2)
                ElseIf txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr1, 2)
                End If
            End If
            Exit Sub
        Else
            ' The zip is cleared before the second lookup, so a failed second lookup leaves it
            ' empty rather than stale.
            Me.txtTodoke_kokyaku_zip.Text = String.Empty
        End If

        adrRow = JISUtility.ConvertJisToZip(Me.txtTodoke_kokyaku_adr1.Text.Trim, Me.txtTodoke_kokyaku_adr2.Text.Trim, Me.txtTodoke_kokyaku_adr3.Text.Trim)
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            If Not DBHelper.GetString(adrRow.PslNum) = "" Then
                Me.txtTodoke_kokyaku_zip.Text = adrRow.PslNum
                Me.txtTodoke_kokyaku_adr1.Text = adrRow.AllPfcNme.Trim
                Me.txtTodoke_kokyaku_adr2.Text = adrRow.D20CtyDivWadTwnVlgNme.Trim
                Me.txtTodoke_kokyaku_adr3.Text = adrRow.LclAdrNme.Trim & adrRow.D62AzaChoumeNme.Trim
            End If
        End If


        Dim cmpf As Boolean = False
        If DBHelper.GetString(adrRow.Kokyaku_adr1) & DBHelper.GetString(adrRow.Kokyaku_adr2) & DBHelper.GetString(adrRow.Kokyaku_adr3) <> String.Empty Then
            cmpf = True
        End If
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            If cmpf Then Me.txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(adrRow.Kokyaku_adr1)
        End If
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            If cmpf Then Me.txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(adrRow.Kokyaku_adr2)
        End If
        If Me.txtTodoke_kokyaku_adr3.Enabled Then
            If cmpf Then Me.txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(adrRow.Kokyaku_adr3)
        End If

        If DBHelper.GetString(adrRow.LrgLotCliNme).Trim <> String.Empty Then
            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = adrRow.LrgLotCliNme
            End If
            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = String.Empty
            End If
        End If

        Dim dr As Data.DataRow
        dr = T070SysControl.FindByPrimaryKey()
        If Not dr Is Nothing Then
            '名称にフォーカスをセットする
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr3, 2)
                ElseIf txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtTodoke_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub
#End Region

#Region "顧客住所選択ボタンクリック時処理"
    ''' <summary>
    '''  顧客住所選択ボタンクリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnTodoke_kokyaku_adr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTodoke_kokyaku_adr.Click
        Dim adrRow As New T021PostalCodeList.PostalRow

        ' The address dialog is seeded with the current phone and address lines, and its result is
        ' applied only when the dialog returns OK.
        Dim frm As New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.Jusyo, Me.txtTodoke_kokyaku_tel.Text, Me.txtTodoke_kokyaku_adr1.Text, Me.txtTodoke_kokyaku_adr2.Text, Me.txtTodoke_kokyaku_adr3.Text)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then

            adrRow = frm.JISData
            ' The combined text is empty only when all four parts are empty; then no box changes.
            ' VB's & treats a Nothing part as an empty string.
            If adrRow.AllPfcNme & adrRow.D20CtyDivWadTwnVlgNme & adrRow.LclAdrNme & adrRow.D62AzaChoumeNme <> String.Empty Then
                If Me.txtTodoke_kokyaku_zip.Enabled Then
                    Me.txtTodoke_kokyaku_zip.Text = adrRow.PslNum
                End If
                If Me.txtTodoke_kokyaku_adr1.Enabled Then
                    Me.txtTodoke_kokyaku_adr1.Text = adrRow.AllPfcNme & adrRow.D20CtyDivWadTwnVlgNme
                End If
                If Me.txtTodoke_kokyaku_adr2.Enabled Then
                    Me.txtTodoke_kokyaku_adr2.Text = adrRow.LclAdrNme
                End If
                If Me.txtTodoke_kokyaku_adr3.Enabled Then
                    Me.txtTodoke_kokyaku_adr3.Text = adrRow.D62AzaChoumeNme
                End If
            End If

            If DBHelper.GetString(adrRow.LrgLotCliNme).Trim <> String.Empty Then
                If Me.txtTodoke_kokyaku1_nm.Enabled Then
                    Me.txtTodoke_kokyaku1_nm.Text = adrRow.LrgLotCliNme
                End If
                If Me.txtTodoke_kokyaku2_nm.Enabled Then
                    Me.txtTodoke_kokyaku2_nm.Text = String.Empty
                End If
            End If
        End If
        ' The dialog is disposed whether or not OK was pressed.
        frm.Dispose()

    End Sub
#End Region

#Region "顧客電話番号選択ボタンクリック時処理"
    ''' <summary>
    '''  顧客電話番号選択ボタンクリック時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnTodoke_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The lookup record is built from the phone text with branch number "0". TELCDCALL fills
        ' TelOut.
        Dim TelIn As New LabelPrintClient.Z01I01V01.TelCodeUtility.IN_REC_TYPE_AXS_STR
        Dim TelOut As New LabelPrintClient.Z01I01V01.TelCodeUtility.OUT_REC_TYPE_AXS_STR

        TelIn.Telno = Me.txtTodoke_kokyaku_tel.Text
        TelIn.Tel_Eda = "0"

        TelCodeUtility.TELCDCALL(TelIn, TelOut)

        If Me.txtTodoke_kokyaku_zip.Enabled Then
            Me.txtTodoke_kokyaku_zip.Text = TelOut.Post_No
        End If

        If Me.txtTodoke_kokyaku1_nm.Enabled Then
            Me.txtTodoke_kokyaku1_nm.Text = TelOut.Name_Kj
        End If

        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            Me.txtTodoke_kokyaku_adr1.Text = TelOut.Adrs1_Kj
        End If
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            Me.txtTodoke_kokyaku_adr2.Text = TelOut.Adrs2_Kj
        End If

    End Sub
#End Region

#Region "郵便局所リンク"
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim tbl As Data.DataTable
        'コードマスタから郵便局名URLを取得
        tbl = T070CodMst.GetCodeList("郵便局名URL")
        ' With no rows nothing happens. Otherwise Process.Start opens the value with the shell's
        ' default handler.
        If tbl.Rows.Count > 0 Then
            Dim ptyget As String = Byd.Connection.DBHelper.GetString(tbl.Rows(0)("code_nm"))
            System.Diagnostics.Process.Start(ptyget)
        End If
    End Sub
#End Region

#Region "コントロールの入力許可設定"
    ''' <summary>
    ''' コントロールの入力許可設定をする
    ''' </summary>
    ''' <param name="isEnabled">True:許可 False:不許可</param>
    ''' <remarks></remarks>
    Public Sub SetControls(ByVal isEnabled As Boolean)

        ' Enabling comes first, then values. On disabling, SetControlsValue unchecks the hold box,
        ' and that fires CheckKyokudome to switch off the office controls. SetControlsEnable
        ' leaves those controls alone when isEnabled is False, and the event only fires if the box
        ' was checked.
        SetControlsEnable(isEnabled)

        SetControlsValue(isEnabled)

    End Sub

    ''' <summary>
    ''' This sets each label's Enabled, and each input or button's Enabled and CanCustomilze, to the
    ''' same flag. The office controls are handled separately at the end.
    ''' </summary>
    Public Sub SetControlsEnable(ByVal isEnabled As Boolean)

        Me.lblTodoke_kokyaku_key_cd.Enabled = isEnabled
        Me.lblTodoke_kokyaku_tel.Enabled = isEnabled
        Me.lblTodoke_kokyaku_zip.Enabled = isEnabled
        Me.lblTodoke_kokyaku_adr.Enabled = isEnabled
        Me.lblTodoke_kokyaku_nm.Enabled = isEnabled
        Me.lblTodoke_kyokudome_kbn.Enabled = isEnabled
        Me.lblTodoke_mail1_adr.Enabled = isEnabled

        Me.txtTodoke_kokyaku_key_cd.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku_tel.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku_zip.CanCustomilze = isEnabled

        Me.txtTodoke_kokyaku1_nm.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku2_nm.CanCustomilze = isEnabled
        Me.cmbTodoke_keisho_kbn.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku_adr1.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku_adr2.CanCustomilze = isEnabled
        Me.txtTodoke_kokyaku_adr3.CanCustomilze = isEnabled
        Me.txtTodoke_mail1_adr.CanCustomilze = isEnabled
        Me.chkTodoke_kyokudome_kbn.CanCustomilze = isEnabled

        Me.txtTodoke_kokyaku_key_cd.Enabled = isEnabled
        Me.txtTodoke_kokyaku_tel.Enabled = isEnabled
        Me.txtTodoke_kokyaku_zip.Enabled = isEnabled
        Me.txtTodoke_kokyaku_adr1.Enabled = isEnabled
        Me.txtTodoke_kokyaku_adr2.Enabled = isEnabled
        Me.txtTodoke_kokyaku_adr3.Enabled = isEnabled
        Me.txtTodoke_kokyaku1_nm.Enabled = isEnabled
        Me.txtTodoke_kokyaku2_nm.Enabled = isEnabled
        Me.cmbTodoke_keisho_kbn.Enabled = isEnabled
        Me.txtTodoke_mail1_adr.Enabled = isEnabled
        Me.chkTodoke_kyokudome_kbn.Enabled = isEnabled

        Me.btnTodoke_kokyaku.Enabled = isEnabled
        Me.btnTodoke_kokyaku.CanCustomilze = isEnabled

        Me.btnZipToAdr.Enabled = isEnabled
        Me.btnZipToAdr.CanCustomilze = isEnabled

        Me.btnAdrToZip.Enabled = isEnabled
        Me.btnAdrToZip.CanCustomilze = isEnabled

        Me.btnTodoke_kokyaku_adr.Enabled = isEnabled
        Me.btnTodoke_kokyaku_adr.CanCustomilze = isEnabled

        Me.btnRireki.Enabled = isEnabled
        Me.btnRireki.CanCustomilze = isEnabled
        ' The office fields follow the hold checkbox only when enabling. When disabling, this
        ' block leaves them untouched.
        If isEnabled Then
            If chkTodoke_kyokudome_kbn.Checked Then
                Me.txtTodoke_kyokudome_zip.Enabled = True
                Me.txtTodoke_kyokudome_zip.CanCustomilze = True
                Me.lblTodoke_kyokudome_zip.Enabled = True
                Me.btnSearch.Enabled = True
                Me.btnSearch.CanCustomilze = True
                Me.LinkLabel1.Enabled = True
                Me.lblTodoke_kyokudome.Enabled = True
            Else
                Me.txtTodoke_kyokudome_zip.Enabled = False
                Me.txtTodoke_kyokudome_zip.CanCustomilze = False
                Me.lblTodoke_kyokudome_zip.Enabled = False
                Me.btnSearch.Enabled = False
                Me.btnSearch.CanCustomilze = False
                Me.LinkLabel1.Enabled = False
                Me.lblTodoke_kyokudome.Enabled = False
            End If

        End If

    End Sub

    Public Sub SetControlsValue(ByVal isEnabled As Boolean)


        ' Values are cleared only when disabling. Passing True leaves every value as it is.
        If Not isEnabled Then
            Me.txtTodoke_kokyaku_key_cd.Text = String.Empty
            Me.txtTodoke_kokyaku_tel.Text = String.Empty

            Me.txtTodoke_kokyaku_zip.Text = String.Empty
            Me.txtTodoke_kokyaku_adr1.Text = String.Empty
            Me.txtTodoke_kokyaku_adr2.Text = String.Empty
            Me.txtTodoke_kokyaku_adr3.Text = String.Empty

            Me.cmbTodoke_keisho_kbn.SelectedIndex = -1

            Me.txtTodoke_kokyaku1_nm.Text = String.Empty
            Me.txtTodoke_kokyaku2_nm.Text = String.Empty
            Me.txtTodoke_mail1_adr.Text = String.Empty
            ' Unchecking here can raise CheckedChanged. CheckKyokudome then clears the stored
            ' office data and recalculates the sorting information from the now-empty customer
            ' zip.
            Me.chkTodoke_kyokudome_kbn.Checked = False
            Me.txtTodoke_kyokudome_zip.Text = String.Empty
            ' The stored office postal number and address are reset even when the checkbox event
            ' did not fire.
            Me.ClearkyokudomeData()

        End If
    End Sub
#End Region

#Region "局留めタグ"
    'お届け先データ
    Public todoke_kyokudome_zip As String
    ''' <summary>
    ''' These hold the selected office's postal number and address. They are filled by
    ''' SetkyokudomeData, while txtTodoke_kyokudome_zip shows the office name (OBsNme), not this
    ''' number.
    ''' </summary>
    Public todoke_kyokudome_adr As String
    ''' <summary>
    ''' The two fields below are filled by updateShiwakeInformation: the sorting number text and the
    ''' code returned with it.
    ''' </summary>
    Public shiwake_no As String
    Public haiten_cd As String

#Region "局留め区分データを取得する"
    ''' <summary>
    ''' 局留め区分データを取得する
    ''' </summary>
    ''' <param name="OfficeRow">郵便局の設定データ</param>
    ''' <remarks></remarks>
    Public Sub SetkyokudomeData(ByVal OfficeRow As T021Office.OfficeRow)
        ' Only the office postal number and address are kept. The office name lives in the text
        ' box.
        todoke_kyokudome_zip = OfficeRow.OBsPslNum
        todoke_kyokudome_adr = OfficeRow.OBsAdr
    End Sub

    ''' <summary>
    ''' This resets both stored values to empty strings, not Nothing, so later string comparisons
    ''' need no null check.
    ''' </summary>
    Public Sub ClearkyokudomeData()
        todoke_kyokudome_zip = ""
        todoke_kyokudome_adr = ""
    End Sub
#End Region


    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Me.SearchKyokudomeShitenData(True)

        Me.updateShiwakeInformation(todoke_kyokudome_zip)
    End Sub

    ''' <summary>
    ''' 局留め？貴社取得データ検索
    ''' </summary>
    ''' <param name="search"></param>
    ''' <remarks></remarks>
    Friend Function SearchKyokudomeShitenData(ByVal search As Boolean) As Boolean

        Dim seach_flg As Boolean = False
        ' The row is seeded with the current office name, address and postal number. These are the
        ' dialog's starting values alongside the trimmed search text and the search flag.
        Dim OfficeRow As New T021Office.OfficeRow
        Dim rtn As DialogResult

        OfficeRow.OBsNme = Me.txtTodoke_kyokudome_zip.Text
        OfficeRow.OBsAdr = Me.todoke_kyokudome_adr
        OfficeRow.OBsPslNum = Me.todoke_kyokudome_zip

        '検索文字による一覧検索
        rtn = SubYubingyoForm.ShowSearchDialog(Me.txtTodoke_kyokudome_zip.Text.Trim, search, OfficeRow)

        '検索結果反映
        If rtn = Windows.Forms.DialogResult.OK Then
            ' On OK, the name read back from the row goes in the text box. The address appears in
            ' the label as "(address)", or the label is blanked when the address is Nothing or
            ' whitespace.
            seach_flg = True
            Me.txtTodoke_kyokudome_zip.Text = OfficeRow.OBsNme
            If OfficeRow.OBsAdr Is Nothing OrElse String.IsNullOrEmpty(OfficeRow.OBsAdr.Trim) Then
                Me.lblTodoke_kyokudome.Text = String.Empty
            Else
                Me.lblTodoke_kyokudome.Text = String.Format("({0})", OfficeRow.OBsAdr)

            End If

        Else
            ' On any other result, the display and the row's postal number and address are
            ' cleared. SetkyokudomeData below then empties the stored values too.
            Me.txtTodoke_kyokudome_zip.Text = String.Empty
            Me.lblTodoke_kyokudome.Text = String.Empty
            OfficeRow.OBsPslNum = String.Empty
            OfficeRow.OBsAdr = String.Empty
        End If

        '画面情報をVO/VOへ移送
        SetkyokudomeData(OfficeRow)
        ' True only when the dialog returned OK.
        Return seach_flg

    End Function

    ''' <summary>
    ''' 分類項目の情報を更新する
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub updateShiwakeInformation(ByVal postalcode As String)

        ' Nothing becomes an empty string before the lookup.
        If String.IsNullOrEmpty(postalcode) Then
            postalcode = String.Empty
        End If

        Dim shrCd As String = String.Empty
        Dim bcode As String = String.Empty
        Dim jisCd As String

        Dim sDeliveryScheduleDate As String = String.Empty
        jisCd = String.Empty
        ' The lookup takes the postal code. The schedule string, code, name and JIS code passed
        ' after it are read back as its results.
        ServiceBase.selectShiwakeInformation(postalcode, sDeliveryScheduleDate, shrCd, bcode, jisCd)

        If String.IsNullOrEmpty(sDeliveryScheduleDate) Then
            Me.lblShiwake_no_barcode.Text = String.Empty
        Else
            ' The value is padded to six characters and split into three pairs. "123456" shows as
            ' "12-34-56" and "1234" as "12-34-  ". A longer value shows only its first six
            ' characters, while shiwake_no keeps it whole.
            Dim shiwakeNoPad As String = sDeliveryScheduleDate.PadRight(6)
            Me.lblShiwake_no_barcode.Text = String.Format("{0}-{1}-{2}", shiwakeNoPad.Substring(0, 2), shiwakeNoPad.Substring(2, 2), shiwakeNoPad.Substring(4, 2))
        End If
        ' The returned bcode is shown as the delivery office name.
        Me.lblHaitatsuten_nm.Text = bcode

        Me.shiwake_no = sDeliveryScheduleDate
        Me.haiten_cd = shrCd

        ' The JIS code is handed to the owner on every call, including an empty one.
        Me.OwnerService.setTodokeJisCd(jisCd)

    End Sub

#End Region

    'お届け先情報：履歴検索
    Private Sub btnRireki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRireki.Click
        ' The history dialog's selected header row is applied only on OK, each field only into an
        ' enabled control.
        Dim frmHs As New SubTodokesakiForm
        Dim rirekiData As New T070DpcPlnTrxHer.HeadRow
        If frmHs.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rirekiData = frmHs.RirekiData

            'お届け先客コード
            If Me.txtTodoke_kokyaku_key_cd.Enabled Then
                Me.txtTodoke_kokyaku_key_cd.Text = rirekiData.todoke_kokyaku_key_cd
            End If

            'お届け先電話
            If Me.txtTodoke_kokyaku_tel.Enabled Then
                Me.txtTodoke_kokyaku_tel.Text = rirekiData.todoke_kokyaku_tel
            End If

            'お届け先郵便番号
            If Me.txtTodoke_kokyaku_zip.Enabled Then
                Me.txtTodoke_kokyaku_zip.Text = rirekiData.todoke_kokyaku_zip
            End If

            'お届け先住所(1)
            If Me.txtTodoke_kokyaku_adr1.Enabled Then
                Me.txtTodoke_kokyaku_adr1.Text = rirekiData.todoke_kokyaku_adr1
            End If

            'お届け先住所(2)
            If Me.txtTodoke_kokyaku_adr2.Enabled Then
                Me.txtTodoke_kokyaku_adr2.Text = rirekiData.todoke_kokyaku_adr2
            End If

            'お届け先住所(3)
            If Me.txtTodoke_kokyaku_adr3.Enabled Then
                Me.txtTodoke_kokyaku_adr3.Text = rirekiData.todoke_kokyaku_adr3
            End If

            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = rirekiData.todoke_kokyaku1_nm
            End If

            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = rirekiData.todoke_kokyaku2_nm
            End If

            ' Unlike SetKokyakuData, the honorific is applied even when the history value is
            ' empty.
            If Me.cmbTodoke_keisho_kbn.Enabled Then
                Me.cmbTodoke_keisho_kbn.SelectedValue = rirekiData.todoke_keisho_kbn
            End If

            'メールアドレス
            If Me.txtTodoke_mail1_adr.Enabled Then
                Me.txtTodoke_mail1_adr.Text = rirekiData.todoke_mail1_adr
            End If
            '局留め区分
            If chkTodoke_kyokudome_kbn.Enabled Then
                ' Setting the checkbox before the office name matters. Checking it runs
                ' CheckKyokudome, which enables txtTodoke_kyokudome_zip so the office name below
                ' is accepted. Unchecking it disables and clears that box, so the name is skipped.
                If rirekiData.todoke_kyokudome_kbn = "1" Then
                    Me.chkTodoke_kyokudome_kbn.Checked = True
                Else
                    Me.chkTodoke_kyokudome_kbn.Checked = False
                End If
            End If

            '局留め郵便局
            If Me.txtTodoke_kyokudome_zip.Enabled Then
                ' Only the displayed office name is filled. The stored office postal number and
                ' address are not changed here.
                Me.txtTodoke_kyokudome_zip.Text = rirekiData.todoke_kyokudome_shiten_nm
            End If

        End If
        ' The dialog is disposed whether or not OK was pressed.
        frmHs.Dispose()
    End Sub

    ''' <summary>
    ''' Every change of the checkbox, by the user or by code, goes through CheckKyokudome.
    ''' </summary>
    Private Sub chkTodoke_kyokudome_kbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTodoke_kyokudome_kbn.CheckedChanged
        Me.CheckKyokudome()
    End Sub

    Public Sub CheckKyokudome()
        Dim zipCd As String = String.Empty
        ' When checked, the office controls are enabled and the sorting lookup uses the stored
        ' office postal number. Their CanCustomilze flags are not touched here, unlike in
        ' SetControlsEnable.
        If chkTodoke_kyokudome_kbn.Checked Then
            Me.txtTodoke_kyokudome_zip.Enabled = True
            Me.lblTodoke_kyokudome_zip.Enabled = True
            Me.btnSearch.Enabled = True
            Me.LinkLabel1.Enabled = True
            Me.lblTodoke_kyokudome.Enabled = True

            zipCd = Me.todoke_kyokudome_zip
        Else
            Me.txtTodoke_kyokudome_zip.Enabled = False
            Me.lblTodoke_kyokudome_zip.Enabled = False
            Me.btnSearch.Enabled = False
            Me.LinkLabel1.Enabled = False
            Me.lblTodoke_kyokudome.Enabled = False
            ' When unchecked, the stored office data and its display are cleared. The lookup falls
            ' back to the customer zip with hyphens removed, for example "100-0001" becomes
            ' "1000001". Underscores are kept, unlike in btnZipToAdr.
            Me.ClearkyokudomeData()

            Me.txtTodoke_kyokudome_zip.Text = String.Empty
            Me.lblTodoke_kyokudome.Text = String.Empty

            zipCd = Me.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", String.Empty)
        End If

        ' The sorting information is recalculated on both branches, so every checkbox change
        ' refreshes the labels and the owner's JIS code.
        Me.updateShiwakeInformation(zipCd)
    End Sub

    ''' <summary>
    ''' Each header field that is not Nothing is copied in, whether or not its control is enabled.
    ''' An empty string still counts as present.
    ''' </summary>
    Public Function SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        Dim retFlg As Boolean = False
        'お届け先情報
        If argData.Head.todoke_kokyaku1_nm IsNot Nothing Then
            Me.txtTodoke_kokyaku1_nm.Text = argData.Head.todoke_kokyaku1_nm
            retFlg = True
        End If
        If argData.Head.todoke_kokyaku2_nm IsNot Nothing Then
            Me.txtTodoke_kokyaku2_nm.Text = argData.Head.todoke_kokyaku2_nm
            retFlg = True
        End If
        If argData.Head.todoke_keisho_kbn IsNot Nothing Then
            If argData.Head.todoke_keisho_kbn.Trim = "" Then
                ' A blank honorific selects the value "0" instead of leaving the previous
                ' selection.
                Me.cmbTodoke_keisho_kbn.SelectedValue = "0"
            Else
                Me.cmbTodoke_keisho_kbn.SelectedValue = argData.Head.todoke_keisho_kbn
            End If
            retFlg = True
        End If
        If argData.Head.todoke_kokyaku_adr1 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr1.Text = argData.Head.todoke_kokyaku_adr1
            retFlg = True
        End If
        If argData.Head.todoke_kokyaku_adr2 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr2.Text = argData.Head.todoke_kokyaku_adr2
            retFlg = True
        End If
        If argData.Head.todoke_kokyaku_adr3 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr3.Text = argData.Head.todoke_kokyaku_adr3
            retFlg = True
        End If

        If argData.Head.todoke_kokyaku_tel IsNot Nothing Then
            Me.txtTodoke_kokyaku_tel.Text = argData.Head.todoke_kokyaku_tel
            retFlg = True
        End If

        If argData.Head.todoke_kokyaku_zip IsNot Nothing Then
            Me.txtTodoke_kokyaku_zip.Text = argData.Head.todoke_kokyaku_zip
            retFlg = True
        End If

        If argData.Head.todoke_mail1_adr IsNot Nothing Then
            Me.txtTodoke_mail1_adr.Text = argData.Head.todoke_mail1_adr
            retFlg = True
        End If
        'お届け先客コード
        If argData.Head.todoke_kokyaku_key_cd IsNot Nothing Then
            Me.txtTodoke_kokyaku_key_cd.Text = argData.Head.todoke_kokyaku_key_cd
            retFlg = True
        End If
        'お届け先局留め区分
        If argData.Head.todoke_kyokudome_kbn IsNot Nothing Then
            ' Setting the hold flag last means any resulting CheckKyokudome run sees the zip
            ' already loaded. When unchecked, it builds the sorting lookup from the new customer
            ' zip.
            If argData.Head.todoke_kyokudome_kbn = "1" Then
                Me.chkTodoke_kyokudome_kbn.Checked = True
            Else
                Me.chkTodoke_kyokudome_kbn.Checked = False
            End If
            retFlg = True
        End If
        ' True when at least one header field was present. Then at least one control was written.
        Return retFlg
    End Function
End Class
