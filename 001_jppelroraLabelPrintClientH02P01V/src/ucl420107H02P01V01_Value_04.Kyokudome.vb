Imports Byd.Connection

Partial Public Class ucl420107H02P01V01_Value_04
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' 更新表示非表示
    ''' </summary>
    ''' <param name="isEnabled"></param>
    ''' <remarks></remarks>
    Public Sub SetControlsEnable(ByVal isEnabled As Boolean)

        '各メール欄を活性的変える
        lblTodoke_kyokudomemail_kbn.Enabled = isEnabled
        ' SetControlsEnable works in two passes: first every control takes isEnabled, then, only
        ' when isEnabled is True, the three mail radio groups and the kyokudome zip controls are
        ' narrowed again. CanCustomilze is written together with Enabled on each control, so the
        ' two always end with the same value.
        rdoTodoke_kyokudomemail_kbn0.CanCustomilze = isEnabled
        rdoTodoke_kyokudomemail_kbn1.CanCustomilze = isEnabled
        rdoTodoke_kyokudomemail_kbn0.Enabled = isEnabled
        rdoTodoke_kyokudomemail_kbn1.Enabled = isEnabled

        lblTodoke_haitatsumail_kbn.Enabled = isEnabled
        rdoTodoke_haitatsumail_kbn0.CanCustomilze = isEnabled
        rdoTodoke_haitatsumail_kbn1.CanCustomilze = isEnabled
        rdoTodoke_haitatsumail_kbn0.Enabled = isEnabled
        rdoTodoke_haitatsumail_kbn1.Enabled = isEnabled

        lblTodoke_saihaitatsumail_kbn.Enabled = isEnabled
        rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = isEnabled
        rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = isEnabled
        rdoTodoke_saihaitatsumail_kbn0.Enabled = isEnabled
        rdoTodoke_saihaitatsumail_kbn1.Enabled = isEnabled


        'AG
        lblTodoke_kokyaku_key_cd.Enabled = isEnabled
        lblTodoke_kokyaku_tel.Enabled = isEnabled
        lblTodoke_kokyaku_zip.Enabled = isEnabled
        lblTodoke_kokyaku_adr.Enabled = isEnabled
        lblTodoke_kokyaku_nm.Enabled = isEnabled
        lblTodoke_mail1_adr.Enabled = isEnabled
        lblTodoke_kyokudome_kbn.Enabled = isEnabled

        txtTodoke_kokyaku_key_cd.CanCustomilze = isEnabled
        txtTodoke_kokyaku_tel.CanCustomilze = isEnabled
        txtTodoke_kokyaku_zip.CanCustomilze = isEnabled
        txtTodoke_kokyaku1_nm.CanCustomilze = isEnabled
        txtTodoke_kokyaku2_nm.CanCustomilze = isEnabled
        cmbTodoke_keisho_kbn.CanCustomilze = isEnabled
        txtTodoke_kokyaku_adr1.CanCustomilze = isEnabled
        txtTodoke_kokyaku_adr2.CanCustomilze = isEnabled
        txtTodoke_kokyaku_adr3.CanCustomilze = isEnabled
        txtTodoke_mail1_adr.CanCustomilze = isEnabled
        chkTodoke_kyokudome_kbn.CanCustomilze = isEnabled

        txtTodoke_kokyaku_key_cd.Enabled = isEnabled
        txtTodoke_kokyaku_tel.Enabled = isEnabled
        txtTodoke_kokyaku_zip.Enabled = isEnabled
        txtTodoke_kokyaku_adr1.Enabled = isEnabled
        txtTodoke_kokyaku_adr2.Enabled = isEnabled
        txtTodoke_kokyaku_adr3.Enabled = isEnabled
        txtTodoke_kokyaku1_nm.Enabled = isEnabled
        txtTodoke_kokyaku2_nm.Enabled = isEnabled
        cmbTodoke_keisho_kbn.Enabled = isEnabled
        txtTodoke_mail1_adr.Enabled = isEnabled
        chkTodoke_kyokudome_kbn.Enabled = isEnabled


        'AL
        btnTodoke_kokyaku.Enabled = isEnabled
        btnTodoke_kokyaku.CanCustomilze = isEnabled

        '地区名→住所
        btnZipToAdr.Enabled = isEnabled
        btnZipToAdr.CanCustomilze = isEnabled
        '住所→郵便番号
        btnAdrToZip.Enabled = isEnabled
        btnAdrToZip.CanCustomilze = isEnabled
        '顧客検索
        btnTodoke_kokyaku_adr.Enabled = isEnabled
        btnTodoke_kokyaku_adr.CanCustomilze = isEnabled
        '履歴
        btnRireki.Enabled = isEnabled
        btnRireki.CanCustomilze = isEnabled

        '最初の場合
        If isEnabled = True Then

            '選択の配達_取扱欄
            Dim rowT070 As DataRow = Z01I01V01.Entity.T070UsrLinMst.FindByPrimaryKey()
            ' With a master row, a flag of "0" turns its group off whatever the screen shows.
            ' Otherwise the kyokudomemail group follows the check box, and the haitatsu and
            ' saihaitatsu groups are off only while kyokudomemail kbn1 is selected.
            If rowT070 IsNot Nothing Then
                'マスタの局留メール区分 ＝ "0（配達無し）"の場合、局留メール区分初期状態OFF、局留メール区分及び局留メール区分入力項目OFF
                If DBHelper.GetString(rowT070("kyokudome_mail_kbn")) = "0" Then
                    lblTodoke_kyokudomemail_kbn.Enabled = False
                    rdoTodoke_kyokudomemail_kbn0.CanCustomilze = False
                    rdoTodoke_kyokudomemail_kbn1.CanCustomilze = False
                    rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    rdoTodoke_kyokudomemail_kbn1.Enabled = False
                Else
                    ' The check box and radio states read here are whatever the screen already
                    ' holds, so SetControlsValue or CheckKyokudome must run first if they are to
                    ' count.
                    If chkTodoke_kyokudome_kbn.Checked Then
                        lblTodoke_kyokudomemail_kbn.Enabled = True
                        rdoTodoke_kyokudomemail_kbn0.CanCustomilze = True
                        rdoTodoke_kyokudomemail_kbn1.CanCustomilze = True
                        rdoTodoke_kyokudomemail_kbn0.Enabled = True
                        rdoTodoke_kyokudomemail_kbn1.Enabled = True
                    Else
                        lblTodoke_kyokudomemail_kbn.Enabled = False
                        rdoTodoke_kyokudomemail_kbn0.CanCustomilze = False
                        rdoTodoke_kyokudomemail_kbn1.CanCustomilze = False
                        rdoTodoke_kyokudomemail_kbn0.Enabled = False
                        rdoTodoke_kyokudomemail_kbn1.Enabled = False
                    End If
                End If
                'マスタの配達メール区分　＝ "0（配達無し）"の場合、配達メール区分初期状態OFF、選択の局留メール区分項目状態ON、配達メール区分及び配達メール区分入力項目OFF
                If DBHelper.GetString(rowT070("haitatsumail_kbn")) = "0" Then
                    lblTodoke_haitatsumail_kbn.Enabled = False
                    rdoTodoke_haitatsumail_kbn0.CanCustomilze = False
                    rdoTodoke_haitatsumail_kbn1.CanCustomilze = False
                    rdoTodoke_haitatsumail_kbn0.Enabled = False
                    rdoTodoke_haitatsumail_kbn1.Enabled = False
                Else
                    ' Example: flag "1" with kyokudomemail kbn1 selected turns the haitatsu group
                    ' off; with kbn0 selected it is turned on.
                    If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                        lblTodoke_haitatsumail_kbn.Enabled = False
                        rdoTodoke_haitatsumail_kbn0.CanCustomilze = False
                        rdoTodoke_haitatsumail_kbn1.CanCustomilze = False
                        rdoTodoke_haitatsumail_kbn0.Enabled = False
                        rdoTodoke_haitatsumail_kbn1.Enabled = False
                    Else
                        lblTodoke_haitatsumail_kbn.Enabled = True
                        rdoTodoke_haitatsumail_kbn0.CanCustomilze = True
                        rdoTodoke_haitatsumail_kbn1.CanCustomilze = True
                        rdoTodoke_haitatsumail_kbn0.Enabled = True
                        rdoTodoke_haitatsumail_kbn1.Enabled = True
                    End If
                End If

                'マスタの再配達メール区分　＝ "0（配達無し）"の場合、配達メール区分初期状態OFF、選択の局留メール区分項目状態ON、再配達メール区分及び再配達メール区分入力項目OFF
                If DBHelper.GetString(rowT070("saihaitatsumail_kbn")) = "0" Then
                    lblTodoke_saihaitatsumail_kbn.Enabled = False
                    rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = False
                    rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = False
                    rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                    rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                Else
                    ' Same rule as for the haitatsu group, keyed to the saihaitatsumail_kbn flag.
                    If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                        lblTodoke_saihaitatsumail_kbn.Enabled = False
                        rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = False
                        rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = False
                        rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                        rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                    Else
                        lblTodoke_saihaitatsumail_kbn.Enabled = True
                        rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = True
                        rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = True
                        rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                        rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                    End If
                End If
            Else
                'マスタの局留メール区分 ＝ "1（配達有り）"の場合、局留メール区分初期状態OFF、選択の局留メール区分項目状態ON、局留メール区分及び局留メール区分入力項目ON
                If chkTodoke_kyokudome_kbn.Checked Then
                    ' With no master row, every flag is treated as if it were not "0", so only the
                    ' check box and the kyokudomemail selection decide.
                    lblTodoke_kyokudomemail_kbn.Enabled = True
                    rdoTodoke_kyokudomemail_kbn0.CanCustomilze = True
                    rdoTodoke_kyokudomemail_kbn1.CanCustomilze = True
                    rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    rdoTodoke_kyokudomemail_kbn1.Enabled = True
                Else
                    lblTodoke_kyokudomemail_kbn.Enabled = False
                    rdoTodoke_kyokudomemail_kbn0.CanCustomilze = False
                    rdoTodoke_kyokudomemail_kbn1.CanCustomilze = False
                    rdoTodoke_kyokudomemail_kbn0.Enabled = False
                    rdoTodoke_kyokudomemail_kbn1.Enabled = False
                End If

                'マスタの配達メール区分　＝ "1（配達有り）"の場合、選択の局留メール区分項目状態ON、配達メール区分及び配達メール区分入力項目ON
                If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                    lblTodoke_haitatsumail_kbn.Enabled = False
                    rdoTodoke_haitatsumail_kbn0.CanCustomilze = False
                    rdoTodoke_haitatsumail_kbn1.CanCustomilze = False
                    rdoTodoke_haitatsumail_kbn0.Enabled = False
                    rdoTodoke_haitatsumail_kbn1.Enabled = False
                Else
                    lblTodoke_haitatsumail_kbn.Enabled = True
                    rdoTodoke_haitatsumail_kbn0.CanCustomilze = True
                    rdoTodoke_haitatsumail_kbn1.CanCustomilze = True
                    rdoTodoke_haitatsumail_kbn0.Enabled = True
                    rdoTodoke_haitatsumail_kbn1.Enabled = True
                End If

                'マスタの再配達メール区分　＝ "1（配達有り）"の場合、選択の局留メール区分項目状態ON、再配達メール区分及び再配達メール区分入力項目ON
                If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                    lblTodoke_saihaitatsumail_kbn.Enabled = False
                    rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = False
                    rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = False
                    rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                    rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                Else
                    lblTodoke_saihaitatsumail_kbn.Enabled = True
                    rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = True
                    rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = True
                    rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                    rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                End If
            End If
            ' The zip, search button, link label and office label follow the check box alone,
            ' whether or not a master row was found.
            If chkTodoke_kyokudome_kbn.Checked Then
                '局留ON場合、納入先郵便番号項目
                txtTodoke_kyokudome_zip.Enabled = True
                txtTodoke_kyokudome_zip.CanCustomilze = True
                lblTodoke_kyokudome_zip.Enabled = True
                btnSearch.Enabled = True
                btnSearch.CanCustomilze = True
                LinkLabel1.Enabled = True
                lblTodoke_kyokudome.Enabled = True
            Else
                '局留OFF場合、納入先郵便番号項目
                txtTodoke_kyokudome_zip.Enabled = False
                txtTodoke_kyokudome_zip.CanCustomilze = False
                lblTodoke_kyokudome_zip.Enabled = False
                btnSearch.Enabled = False
                btnSearch.CanCustomilze = False
                LinkLabel1.Enabled = False
                lblTodoke_kyokudome.Enabled = False
            End If

            'ラジオボタンもdisable OR 　配達か再配達 and 局留メール区分入力項目がON
            'マスタの配達メール区分　＝ "1（配達有り）"and「局留メール区分初期状態」がOFFの場合、
            'OR
            'マスタの再配達メール区分　＝ "1（配達有り）"and「動的制御までの局留メール区分初期状態」がOFFの
            If rdoTodoke_kyokudomemail_kbn1.Enabled _
                    And rdoTodoke_kyokudomemail_kbn0.Enabled _
                    AndAlso ((rdoTodoke_haitatsumail_kbn1.Checked) Or (rdoTodoke_saihaitatsumail_kbn1.Checked)) Then
                'Disableの場合、「局留メール区分」、「局留メール区分項目」ラジオボッタムOFFに設定
                lblTodoke_kyokudomemail_kbn.Enabled = False
                ' This override must stay last because it reads the Enabled results set above.
                ' Example: all flags "1", check box checked and haitatsu kbn1 checked leave the
                ' kyokudomemail radios enabled until now. Here they are then turned off again,
                ' because haitatsu or saihaitatsu kbn1 is selected.
                rdoTodoke_kyokudomemail_kbn0.CanCustomilze = False
                rdoTodoke_kyokudomemail_kbn1.CanCustomilze = False
                rdoTodoke_kyokudomemail_kbn0.Enabled = False
                rdoTodoke_kyokudomemail_kbn1.Enabled = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <param name="isEnabled"></param>
    ''' <remarks></remarks>
    Public Sub SetControlsValue(ByVal isEnabled As Boolean)


        'イベントが発生しない
        If isEnabled = False Then


            'AG_納入先御客様key_cd; タブC1
            txtTodoke_kokyaku_key_cd.Text = String.Empty
            'AG_納入先電話番号
            txtTodoke_kokyaku_tel.Text = String.Empty
            'AG_納入先郵便番号
            txtTodoke_kokyaku_zip.Text = String.Empty
            'AG_納入先住所1
            txtTodoke_kokyaku_adr1.Text = String.Empty
            'AG_納入先住所2
            txtTodoke_kokyaku_adr2.Text = String.Empty
            'AG_納入先住所3
            txtTodoke_kokyaku_adr3.Text = String.Empty
            '"AG_納入先敬称区分
            cmbTodoke_keisho_kbn.SelectedIndex = -1
            'AG_納入先御客様名1
            txtTodoke_kokyaku1_nm.Text = String.Empty
            'AG_納入先御客様名2
            txtTodoke_kokyaku2_nm.Text = String.Empty
            'AG_納入先メールアドレス12文字
            txtTodoke_mail1_adr.Text = String.Empty
            '"AG_納入先局留メール区分使用
            chkTodoke_kyokudome_kbn.Checked = False
            'AG_納入先局留郵便番号
            txtTodoke_kyokudome_zip.Text = String.Empty
            'ClearkyokudomeDataする
            ClearkyokudomeData()

            ' SetControlsValue resets only when isEnabled is False and does nothing when it is
            ' True. By this point the text fields are blank, the keisho combo has no selection and
            ' the stored kyokudome zip and address are empty. The check box is also unchecked,
            ' which, if it was checked, can run CheckKyokudome through its handler. Next, each
            ' group whose master flag is not "0" gets kbn0 selected. Groups with flag "0", or all
            ' groups when no row exists, keep their current selection.
            Dim rowT070 As DataRow = Z01I01V01.Entity.T070UsrLinMst.FindByPrimaryKey()
            If rowT070 IsNot Nothing Then

                '局留メール区分 ＝ "0（配達無し）"でばい、「局留メール区分初期状態：未選択
                If DBHelper.GetString(rowT070("kyokudome_mail_kbn")) <> "0" Then
                    ' Selecting kbn0 here can raise rdoTodoke_kyokudomemail_kbn0_CheckedChanged,
                    ' which re-evaluates the haitatsu and saihaitatsu groups before they are set
                    ' below.
                    rdoTodoke_kyokudomemail_kbn0.Checked = True
                End If

                '配達メール区分　＝ "0（配達無し）"場合、「配達メール区分初期状態：未選択
                If DBHelper.GetString(rowT070("haitatsumail_kbn")) <> "0" Then
                    rdoTodoke_haitatsumail_kbn0.Checked = True
                End If

                '再配達メール区分　＝ "0（配達無し）"場合、「配達メール区分初期状態：未選択
                If DBHelper.GetString(rowT070("saihaitatsumail_kbn")) <> "0" Then
                    rdoTodoke_saihaitatsumail_kbn0.Checked = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Update OfficeRow setting
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetkyokudomeData(ByVal OfficeRow As Z01I01V01.Entity.T021Office.OfficeRow)
        'AG_納入先局留所
        todoke_kyokudome_zip = OfficeRow.OBsPslNum
        'AG_納入先局留所部
        todoke_kyokudome_adr = OfficeRow.OBsAdr
    End Sub

    ''' <summary>
    ''' Clear kyokudomeData
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearkyokudomeData()
        'AG_納入先局留所
        todoke_kyokudome_zip = ""
        ' ClearkyokudomeData empties the same two fields that SetkyokudomeData fills from an
        ' office row's OBsPslNum and OBsAdr. Both fields seed the search dialog, and
        ' CheckKyokudome uses the zip to look up the shiwake data.
        todoke_kyokudome_adr = ""
    End Sub


    ''' <summary>
    ''' Clickクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles btnSearch.Click
        SearchKyokudomeShitenData(True)
        updateShiwakeInformation(todoke_kyokudome_zip)

    End Sub

    ''' <summary>
    ''' "局留所検索"ボタンクリック->(局留所検索)ダイアログを表示
    ''' </summary>
    ''' <remarks></remarks>
    Friend Function SearchKyokudomeShitenData(ByVal search As Boolean) As Boolean

        ' The result is True only when the dialog returns OK; every other result gives False.
        Dim result As Boolean = False

        '(局留所検索)に渡す引数SubYubingyo
        Dim kyokudomeRow As Z01I01V01.Entity.T021Office.OfficeRow = Nothing
        ' The row passed to the dialog carries the text box's current text as OBsNme, along with
        ' the last stored address and zip, so the dialog starts from the previous choice. The
        ' dialog writes the picked office back into this same row.
        kyokudomeRow = New Z01I01V01.Entity.T021Office.OfficeRow()
        kyokudomeRow.OBsNme = txtTodoke_kyokudome_zip.Text

        kyokudomeRow.OBsAdr = todoke_kyokudome_adr
        kyokudomeRow.OBsPslNum = todoke_kyokudome_zip

        ' (局留所検索)ダイアログの「OK」をクリックする結果を取得
        Dim res As DialogResult = Z01I01V01.SubYubingyoForm.ShowSearchDialog(txtTodoke_kyokudome_zip.Text.Trim, search, kyokudomeRow)

        'OK
        If res = System.Windows.Forms.DialogResult.OK Then
            result = True
            ' After OK the text box shows the office name (OBsNme), while the zip goes only into
            ' the stored field through SetkyokudomeData below.
            txtTodoke_kyokudome_zip.Text = kyokudomeRow.OBsNme
            ' Example: OBsAdr "X" shows as "(X)". A null, empty or blank-only address leaves the
            ' label empty.
            If kyokudomeRow.OBsAdr IsNot Nothing AndAlso String.IsNullOrEmpty(kyokudomeRow.OBsAdr.Trim) = False Then
                'OK 「サブ郵便業務（局留所）」
                lblTodoke_kyokudome.Text = String.Format("({0})", kyokudomeRow.OBsAdr)
            Else
                'NG 空白
                lblTodoke_kyokudome.Text = String.Empty
            End If
        Else
            ' NG 空白
            txtTodoke_kyokudome_zip.Text = String.Empty
            lblTodoke_kyokudome.Text = String.Empty
            ' On any non-OK result the row's zip and address are blanked as well, so
            ' SetkyokudomeData below clears the stored fields instead of keeping the old choice.
            kyokudomeRow.OBsPslNum = String.Empty
            kyokudomeRow.OBsAdr = String.Empty
        End If

        'SubYubingyoRowを代入する
        SetkyokudomeData(kyokudomeRow)

        Return result
    End Function

    ''' <summary>
    ''' Update Shiwake Information
    ''' </summary>
    ''' <param name="postalcode"></param>
    ''' <remarks></remarks>
    Friend Sub updateShiwakeInformation(ByVal postalcode As String)

        ' A null zip becomes an empty string before the lookup; an empty zip is still passed to
        ' the lookup.
        If String.IsNullOrEmpty(postalcode) Then
            postalcode = String.Empty
        End If

        Dim distributionBaseCode As String = String.Empty
        Dim deliveryOfficeName As String = String.Empty
        Dim deliveryJisCode As String = String.Empty
        Dim deliveryJisCode_tr As String = String.Empty

        ' The four variables start empty and are read after the call, so any value the lookup
        ' leaves empty shows as a blank label or stored code.
        ServiceBase.selectShiwakeInformation(postalcode, deliveryJisCode_tr, distributionBaseCode, deliveryOfficeName, deliveryJisCode)

        If String.IsNullOrEmpty(deliveryJisCode_tr) = True Then
            lblShiwake_no_barcode.Text = String.Empty
        Else
            ' Padding to six characters keeps Substring in range. Example: "123456" becomes
            ' "12-34-56", "1234" becomes "12-34-  ", and anything past six characters is dropped
            ' from the display only.
            Dim str As String = deliveryJisCode_tr.PadRight(6)
            lblShiwake_no_barcode.Text = String.Format("{0}-{1}-{2}", str.Substring(0, 2), str.Substring(2, 2), str.Substring(4, 2))
        End If

        lblHaitatsuten_nm.Text = deliveryOfficeName

        'Save setting
        shiwake_no = deliveryJisCode_tr

        ' shiwake_no keeps the unformatted code, and haiten_cd gets the distribution base code.
        haiten_cd = distributionBaseCode
        ' The JIS code is handed to OwnerService on every refresh, including an empty one after a
        ' cancel or a cleared zip.
        OwnerService.setTodokeJisCd(deliveryJisCode)

    End Sub


    ''' <summary>
    ''' 局留け区分クリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkTodoke_kyokudome_kbn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
                                Handles chkTodoke_kyokudome_kbn.CheckedChanged

        ' In the designer no master lookup or shiwake refresh runs.
        If Me.DesignMode Then
            Return
        End If

        CheckKyokudome()

    End Sub

    ''' <summary>
    ''' 局留け区分クリック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckKyokudome()
        ' CheckKyokudome applies the check box state to the kyokudome controls and then refreshes
        ' the shiwake data from the zip that now applies. Unlike SetControlsEnable, it changes
        ' Enabled only and leaves CanCustomilze as it was.
        Dim todokeZipCode As String = String.Empty

        '局留ON場合、納入先郵便番号項目
        If chkTodoke_kyokudome_kbn.Checked Then
            txtTodoke_kyokudome_zip.Enabled = True
            lblTodoke_kyokudome_zip.Enabled = True
            btnSearch.Enabled = True
            LinkLabel1.Enabled = True
            lblTodoke_kyokudome.Enabled = True

            '最初の1行目の1列目から所属区分を取得する
            Dim rowT070 As DataRow = Z01I01V01.Entity.T070UsrLinMst.FindByPrimaryKey()

            ' A master flag of "0" leaves the kyokudomemail radios as they were rather than
            ' turning them off. Without a master row they are always turned on.
            If rowT070 IsNot Nothing Then
                '局留メール区分区分_マスタ ＝ "0（配達無し）"場合、局留メール区分項目「局留メール区分」ラベル
                If DBHelper.GetString(rowT070("kyokudome_mail_kbn")) <> "0" Then
                    lblTodoke_kyokudomemail_kbn.Enabled = True
                    rdoTodoke_kyokudomemail_kbn0.Enabled = True
                    rdoTodoke_kyokudomemail_kbn1.Enabled = True
                End If
            Else
                lblTodoke_kyokudomemail_kbn.Enabled = True
                rdoTodoke_kyokudomemail_kbn0.Enabled = True
                rdoTodoke_kyokudomemail_kbn1.Enabled = True
            End If
            ' While kyokudome is on, the shiwake lookup uses the stored office zip, not the
            ' customer zip. That zip is empty until a search succeeds.
            todokeZipCode = todoke_kyokudome_zip
        Else
            '局留OFF場合、納入先郵便番号項目
            txtTodoke_kyokudome_zip.Enabled = False
            lblTodoke_kyokudome_zip.Enabled = False
            btnSearch.Enabled = False
            LinkLabel1.Enabled = False
            lblTodoke_kyokudome.Enabled = False
            ' Turning kyokudome off drops the stored office zip and address and blanks the text
            ' box, so a later search starts empty.
            ClearkyokudomeData()
            txtTodoke_kyokudome_zip.Text = String.Empty

            '局留OFF場合、局留メール区分は入力不能になるべき
            'And、予め局留メール配達をOFFにする-&デフォルト"配達"しないです
            lblTodoke_kyokudomemail_kbn.Enabled = False
            rdoTodoke_kyokudomemail_kbn0.Enabled = False
            rdoTodoke_kyokudomemail_kbn1.Enabled = False
            ' Forcing kbn0 can raise its CheckedChanged handler. That handler turns the haitatsu
            ' and saihaitatsu groups back on where their flags allow, because kbn1 is no longer
            ' selected.
            rdoTodoke_kyokudomemail_kbn0.Checked = True

            lblTodoke_kyokudome.Text = String.Empty
            ' Hyphens are removed from the customer zip before the lookup, so "123-4567" is looked
            ' up as "1234567".
            todokeZipCode = txtTodoke_kokyaku_zip.Value.ToString().Replace("-", String.Empty)
        End If
        ' The lookup runs on both branches, so the shiwake labels always match the zip that
        ' applies now.
        updateShiwakeInformation(todokeZipCode)
    End Sub

    ''' <summary>
    ''' 局留メール区分をONにする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoTodoke_kyokudomemail_kbn0_CheckedChanged(ByVal sender As System.Object, _
                                                                    ByVal e As System.EventArgs) _
                                        Handles rdoTodoke_kyokudomemail_kbn0.CheckedChanged

        ' When YuMailMatomeMode is set, changing the kyokudomemail selection leaves the other two
        ' groups untouched.
        If YuMailMatomeMode Then
            Return
        End If

        'デザイナー上での場合
        If Me.DesignMode Then
            Return
        End If

        ' Any exception in this handler, including from the master lookup, is caught and ignored,
        ' so the radio change still takes effect. Without a master row nothing is changed.
        Try
            'DataTable取得
            Dim rowT070 As DataRow = Z01I01V01.Entity.T070UsrLinMst.FindByPrimaryKey()
            'マスタデータがある
            If rowT070 IsNot Nothing Then
                '局留メール区分 配達メール区分 ＝ "0（配達無し）"でばい、局留メール区分なし
                If DBHelper.GetString(rowT070("haitatsumail_kbn")) = "0" Then
                    '局留メール区分が選択される場合、配達メール区分項目が入力不可
                Else
                    ' CheckedChanged fires both when kbn0 becomes selected and when it is cleared,
                    ' so kbn1's state decides. Selecting kbn1 turns the haitatsu group off and
                    ' forces its kbn0, so haitatsu kbn1 cannot stay selected. A flag of "0" leaves
                    ' the group as it is.
                    If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                        'ON「配達メール区分」ラベル
                        lblTodoke_haitatsumail_kbn.Enabled = False
                        rdoTodoke_haitatsumail_kbn0.Enabled = False
                        rdoTodoke_haitatsumail_kbn1.Enabled = False
                        rdoTodoke_haitatsumail_kbn0.Checked = True
                    Else
                        'ON「配達メール区分」ラベル
                        lblTodoke_haitatsumail_kbn.Enabled = True
                        rdoTodoke_haitatsumail_kbn0.Enabled = True
                        rdoTodoke_haitatsumail_kbn1.Enabled = True
                    End If
                End If

                '局留メール区分 配達メール区分 ＝ "0（配達無し）"でばい、局留メール区分なし
                If DBHelper.GetString(rowT070("saihaitatsumail_kbn")) = "0" Then
                    '局留メール区分が選択される場合、配達メール区分項目が入力不可
                Else
                    ' Same rule for the saihaitatsu group: kyokudomemail kbn1 turns it off and
                    ' forces kbn0, and kbn0 turns it back on.
                    If rdoTodoke_kyokudomemail_kbn1.Checked = True Then
                        lblTodoke_saihaitatsumail_kbn.Enabled = False
                        rdoTodoke_saihaitatsumail_kbn0.Enabled = False
                        rdoTodoke_saihaitatsumail_kbn1.Enabled = False
                        rdoTodoke_saihaitatsumail_kbn0.Checked = True
                    Else
                        '再配達メール区分　＝ "1（配達有り）"の場合、選択の局留メール区分項目状態ON
                        lblTodoke_saihaitatsumail_kbn.Enabled = True
                        rdoTodoke_saihaitatsumail_kbn0.Enabled = True
                        rdoTodoke_saihaitatsumail_kbn1.Enabled = True
                    End If
                End If

            End If

        Catch ex As Exception
            'no operation
        End Try


    End Sub

End Class
