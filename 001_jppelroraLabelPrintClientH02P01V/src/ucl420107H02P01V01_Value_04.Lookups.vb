' Fills the delivery-destination fields of this collapsible group box from several sources: a
' customer master row, a zip-to-address lookup, an address-to-zip lookup, an address search
' dialog, a history dialog and a phone-number lookup. Most writes go only to inputs that are
' currently Enabled, so a disabled field keeps its value. After a zip or address lookup the cursor
' is moved to the last filled field, checking name 2, then name 1, then address 3, 2 and 1.
' SetControls applies the same flag first to enabled state and then to values.
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection

Partial Public Class ucl420107H02P01V01_Value_04
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    ''' <summary>
    ''' Copies customer fields from ProductRow into the enabled inputs, leaving disabled ones as
    ''' they were. The honorific combo is set only when keisho_kbn is non-empty, so a blank code
    ''' keeps the current selection. The flags treat only "1" as on, so any other value, empty
    ''' included, clears the checkbox or selects the kbn0 radio button.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As T070CliMst.ProductRow)

        If Me.txtTodoke_kokyaku_key_cd.Enabled Then
            Me.txtTodoke_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        End If
        If Me.txtTodoke_kokyaku_tel.Enabled Then
            Me.txtTodoke_kokyaku_tel.Text = ProductRow.kokyaku_tel
        End If
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            Me.txtTodoke_kokyaku_zip.Text = ProductRow.kokyaku_zip
        End If
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            Me.txtTodoke_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        End If
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            Me.txtTodoke_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        End If
        If Me.txtTodoke_kokyaku_adr3.Enabled Then
            Me.txtTodoke_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        End If
        If Me.txtTodoke_kokyaku1_nm.Enabled Then
            Me.txtTodoke_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        End If
        If Me.txtTodoke_kokyaku2_nm.Enabled Then
            Me.txtTodoke_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        End If

        '敬称区分(コンボボックス)
        If Me.cmbTodoke_keisho_kbn.Enabled And (DBHelper.GetString(ProductRow.keisho_kbn) <> "") Then
            Me.cmbTodoke_keisho_kbn.SelectedValue = ProductRow.keisho_kbn


        End If
        If Me.txtTodoke_mail1_adr.Enabled Then
            Me.txtTodoke_mail1_adr.Text = ProductRow.mail1_adr
        End If

        '局留め区分(チェックボックス)
        If Me.chkTodoke_kyokudome_kbn.Enabled Then
            If ProductRow.kyokudome_kbn = "1" Then
                Me.chkTodoke_kyokudome_kbn.Checked = True
            Else
                Me.chkTodoke_kyokudome_kbn.Checked = False
            End If
        End If
        'E-mail局留め区分(ラジオボタン)
        If Me.rdoTodoke_kyokudomemail_kbn0.Enabled Then
            If ProductRow.kyokudomemail_kbn = "1" Then
                Me.rdoTodoke_kyokudomemail_kbn1.Checked = True
            Else
                Me.rdoTodoke_kyokudomemail_kbn0.Checked = True
            End If
        End If
        'Eメール配達情報区分配達(ラジオボタン)
        If Me.rdoTodoke_haitatsumail_kbn0.Enabled Then
            If ProductRow.haitatsumail_kbn = "1" Then
                Me.rdoTodoke_haitatsumail_kbn1.Checked = True
            Else
                Me.rdoTodoke_haitatsumail_kbn0.Checked = True
            End If
        End If
        'Eメール配達情報区分再配達(ラジオボタン)
        If Me.rdoTodoke_saihaitatsumail_kbn0.Enabled Then
            If ProductRow.saihaitatsumail_kbn = "1" Then
                Me.rdoTodoke_saihaitatsumail_kbn1.Checked = True
            Else
                Me.rdoTodoke_saihaitatsumail_kbn0.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Strips "-" and "_" from the zip value before lookup, so "100-0001" becomes "1000001".
    ''' </summary>
    Private Sub btnZipToAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click
        'ダイアログを表示し郵便番号を条件に住所を取得する
        Dim post_No As String = Me.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
        Dim sysControlRow As DataRow
        Dim postalRow As T021PostalCodeList.PostalRow = New T021PostalCodeList.PostalRow

        ' An empty zip after stripping shows an error, puts focus back on the zip box and stops
        ' before any lookup.
        If post_No = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("I0742010206"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtTodoke_kokyaku_zip.Focus()
            Return
        End If

        'CSVから住所を取得する。
        postalRow = JISUtility.ConvertZipToJis(Me.txtTodoke_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))

        ' A result without a prefecture name counts as not found, and every field is left
        ' unchanged without a message.
        If DBHelper.GetString(postalRow.AllPfcNme).Trim() = String.Empty Then
            Exit Sub
        End If

        'CSV取得郵便番号を設定
        If Not postalRow.PslNum = String.Empty Then
            Me.txtTodoke_kokyaku_zip.Text = postalRow.PslNum
        End If
        ' The postal row is handed to SetAddressDataForce together with the three address boxes
        ' and both name boxes.
        ServiceBase.SetAddressDataForce(postalRow, Me.txtTodoke_kokyaku_adr1, Me.txtTodoke_kokyaku_adr2, Me.txtTodoke_kokyaku_adr3, Me.txtTodoke_kokyaku1_nm, Me.txtTodoke_kokyaku2_nm)

        'フォーカス設定
        sysControlRow = T070SysControl.FindByPrimaryKey()
        If Not sysControlRow Is Nothing Then
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
                ElseIf Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tries two lookups in turn: first the JIS bridge, which returns a zip through postalnum from
    ''' the phone and the three trimmed address lines, then an address-to-zip conversion when the
    ''' bridge finds nothing.
    ''' </summary>
    Private Sub btnAdrToZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click
        Dim strAdr As String = Me.txtTodoke_kokyaku_adr1.Text.Trim() + Me.txtTodoke_kokyaku_adr2.Text.Trim() + Me.txtTodoke_kokyaku_adr3.Text.Trim()
        Dim sysControlRow As DataRow
        Dim postalRow As T021PostalCodeList.PostalRow = New T021PostalCodeList.PostalRow
        Dim isExistsAdr As Boolean = False
        Dim postalnum As String = String.Empty

        'SHR-JIS問い合わせＤＬＬ
        SearchJisBridge.ShrJIS_GetZip(Me.txtTodoke_kokyaku_tel.Text.Trim, Me.txtTodoke_kokyaku_adr1.Text.Trim, Me.txtTodoke_kokyaku_adr2.Text.Trim, Me.txtTodoke_kokyaku_adr3.Text.Trim(), postalnum)
        ' When the bridge returns a zip it is written without an Enabled check, the cursor is
        ' placed without consulting the system control row, and the method returns. Otherwise the
        ' zip box is cleared so a stale zip does not survive a failed fallback.
        If postalnum.Trim <> String.Empty Then
            '郵便番号設定
            Me.txtTodoke_kokyaku_zip.Text = postalnum

            'フォーカス設定
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
                ElseIf Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                End If
            End If

            Exit Sub

        Else
            Me.txtTodoke_kokyaku_zip.Text = String.Empty
        End If

        postalRow = JISUtility.ConvertJisToZip(Me.txtTodoke_kokyaku_adr1.Text.Trim(), Me.txtTodoke_kokyaku_adr2.Text.Trim(), Me.txtTodoke_kokyaku_adr3.Text.Trim)

        ' Only when the zip box is enabled and the conversion returned a zip are the zip and all
        ' three address lines replaced; the address boxes' own Enabled state is not checked here.
        ' Address 3 joins the local address and aza/choume names, so "A" and "B" give "AB".
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            If DBHelper.GetString(postalRow.PslNum) <> "" Then
                Me.txtTodoke_kokyaku_zip.Text = postalRow.PslNum

                Me.txtTodoke_kokyaku_adr1.Text = postalRow.AllPfcNme.Trim
                Me.txtTodoke_kokyaku_adr2.Text = postalRow.D20CtyDivWadTwnVlgNme.Trim
                Me.txtTodoke_kokyaku_adr3.Text = postalRow.LclAdrNme.Trim & postalRow.D62AzaChoumeNme.Trim
            End If

        End If

        isExistsAdr = False

        ' If any of the three Kokyaku_adr fields is non-empty, each enabled address box receives
        ' its field, empty ones included. For example, only Kokyaku_adr1 set means address 2 and 3
        ' are cleared, overriding the values written just above.
        If DBHelper.GetString(postalRow.Kokyaku_adr1) + DBHelper.GetString(postalRow.Kokyaku_adr2) + DBHelper.GetString(postalRow.Kokyaku_adr3) <> String.Empty Then
            isExistsAdr = True
        End If

        '住所設定
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            If isExistsAdr Then
                Me.txtTodoke_kokyaku_adr1.Text = DBHelper.GetString(postalRow.Kokyaku_adr1)
            End If
        End If

        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            If isExistsAdr Then
                Me.txtTodoke_kokyaku_adr2.Text = DBHelper.GetString(postalRow.Kokyaku_adr2)
            End If
        End If

        If Me.txtTodoke_kokyaku_adr3.Enabled Then
            If isExistsAdr Then
                Me.txtTodoke_kokyaku_adr3.Text = DBHelper.GetString(postalRow.Kokyaku_adr3)
            End If
        End If

        ' A non-blank large-lot client name replaces name 1 and clears name 2, so the two names
        ' never mix sources.
        If DBHelper.GetString(postalRow.LrgLotCliNme).Trim() <> String.Empty Then

            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = postalRow.LrgLotCliNme
            End If
            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = String.Empty
            End If

        End If

        'フォーカス設定
        sysControlRow = T070SysControl.FindByPrimaryKey()
        If Not sysControlRow Is Nothing Then
            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
                ElseIf Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the address search dialog in SHR_JIS mode, seeded with the current phone and address
    ''' text, and on OK reads its JISData row. Nothing is trimmed here, unlike btnAdrToZip. The
    ''' dialog is disposed after both OK and cancel.
    ''' </summary>
    Private Sub btnTodoke_kokyaku_adr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTodoke_kokyaku_adr.Click
        'ダイアログを表示し郵便番号を条件に住所を取得する
        Dim postalRow As T021PostalCodeList.PostalRow = New T021PostalCodeList.PostalRow

        Dim frm As SubJyusyoForm = New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.SHR_JIS, Me.txtTodoke_kokyaku_tel.Text, Me.txtTodoke_kokyaku_adr1.Text, Me.txtTodoke_kokyaku_adr2.Text, Me.txtTodoke_kokyaku_adr3.Text)
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            postalRow = frm.JISData

            ' True when the four address parts joined are not all empty; only then are the zip and
            ' address boxes written.
            If (postalRow.AllPfcNme & postalRow.D20CtyDivWadTwnVlgNme & postalRow.LclAdrNme & postalRow.D62AzaChoumeNme = String.Empty) = False Then
                '郵便番号設定
                If Me.txtTodoke_kokyaku_zip.Enabled Then
                    Me.txtTodoke_kokyaku_zip.Text = postalRow.PslNum
                End If

                '住所1 設定
                If Me.txtTodoke_kokyaku_adr1.Enabled Then
                    ' Address 1 holds prefecture and city names joined, address 2 the local
                    ' address name, and address 3 the aza/choume name.
                    Me.txtTodoke_kokyaku_adr1.Text = postalRow.AllPfcNme & postalRow.D20CtyDivWadTwnVlgNme
                End If
                '住所2 設定
                If Me.txtTodoke_kokyaku_adr2.Enabled Then
                    Me.txtTodoke_kokyaku_adr2.Text = postalRow.LclAdrNme
                End If
                '住所3 設定
                If Me.txtTodoke_kokyaku_adr3.Enabled Then
                    Me.txtTodoke_kokyaku_adr3.Text = postalRow.D62AzaChoumeNme
                End If
            End If

            ' As in btnAdrToZip, a non-blank large-lot client name fills name 1 and clears name 2.
            If DBHelper.GetString(postalRow.LrgLotCliNme).Trim() <> String.Empty Then
                '届け先１ 設定
                If Me.txtTodoke_kokyaku1_nm.Enabled Then
                    Me.txtTodoke_kokyaku1_nm.Text = postalRow.LrgLotCliNme
                End If
                '届け先２ 設定
                If Me.txtTodoke_kokyaku2_nm.Enabled Then
                    Me.txtTodoke_kokyaku2_nm.Text = String.Empty
                End If
            End If

        End If
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the destination fields of the chosen history row into the enabled inputs. The
    ''' honorific combo is set even when the code is empty, unlike SetKokyakuData. The radio flags
    ''' here treat only "0" as off, so any other value, empty included, selects kbn1, whereas
    ''' SetKokyakuData selects kbn0 for anything but "1".
    ''' </summary>
    Private Sub btnRireki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRireki.Click
        'ダイアログを表示し顧客キーコードを条件にデータを取得する
        Dim frm As SubTodokesakiForm = New SubTodokesakiForm()
        Dim RirekiRow As T070DpcPlnTrxHer.HeadRow = New T070DpcPlnTrxHer.HeadRow

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            RirekiRow = frm.RirekiData

            '顧客コード
            If Me.txtTodoke_kokyaku_key_cd.Enabled Then
                Me.txtTodoke_kokyaku_key_cd.Text = RirekiRow.todoke_kokyaku_key_cd
            End If
            '電話番号
            If Me.txtTodoke_kokyaku_tel.Enabled Then
                Me.txtTodoke_kokyaku_tel.Text = RirekiRow.todoke_kokyaku_tel
            End If
            '郵便番号
            If Me.txtTodoke_kokyaku_zip.Enabled Then
                Me.txtTodoke_kokyaku_zip.Text = RirekiRow.todoke_kokyaku_zip
            End If
            '住所1
            If Me.txtTodoke_kokyaku_adr1.Enabled Then
                Me.txtTodoke_kokyaku_adr1.Text = RirekiRow.todoke_kokyaku_adr1
            End If
            '住所2
            If Me.txtTodoke_kokyaku_adr2.Enabled Then
                Me.txtTodoke_kokyaku_adr2.Text = RirekiRow.todoke_kokyaku_adr2
            End If
            '住所3
            If Me.txtTodoke_kokyaku_adr3.Enabled Then
                Me.txtTodoke_kokyaku_adr3.Text = RirekiRow.todoke_kokyaku_adr3
            End If
            '届け先１
            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = RirekiRow.todoke_kokyaku1_nm
            End If
            '届け先２
            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = RirekiRow.todoke_kokyaku2_nm
            End If
            '敬称区分
            If Me.cmbTodoke_keisho_kbn.Enabled Then
                Me.cmbTodoke_keisho_kbn.SelectedValue = RirekiRow.todoke_keisho_kbn
            End If
            'E-mail1
            If Me.txtTodoke_mail1_adr.Enabled Then
                Me.txtTodoke_mail1_adr.Text = RirekiRow.todoke_mail1_adr
            End If
            '局留め
            If Me.chkTodoke_kyokudome_kbn.Enabled Then
                If RirekiRow.todoke_kyokudome_kbn = "1" Then
                    Me.chkTodoke_kyokudome_kbn.Checked = True
                Else
                    Me.chkTodoke_kyokudome_kbn.Checked = False
                End If
            End If
            '局留め支店
            If Me.txtTodoke_kyokudome_zip.Enabled Then
                Me.txtTodoke_kyokudome_zip.Text = RirekiRow.todoke_kyokudome_shiten_nm
            End If
            'E-mail局留め
            If Me.rdoTodoke_kyokudomemail_kbn0.Enabled Then
                If RirekiRow.todoke_kyokudomemail_kbn = "0" Then
                    Me.rdoTodoke_kyokudomemail_kbn0.Checked = True
                Else
                    Me.rdoTodoke_kyokudomemail_kbn1.Checked = True
                End If
            End If
            'Eメール配達情報区分配達(ラジオボタン)
            If Me.rdoTodoke_haitatsumail_kbn0.Enabled Then
                If RirekiRow.todoke_haitatsumail_kbn = "0" Then
                    Me.rdoTodoke_haitatsumail_kbn0.Checked = True
                Else
                    Me.rdoTodoke_haitatsumail_kbn1.Checked = True
                End If
            End If
            'Eメール配達情報区分再配達(ラジオボタン)
            If Me.rdoTodoke_saihaitatsumail_kbn0.Enabled Then
                If RirekiRow.todoke_saihaitatsumail_kbn = "0" Then
                    Me.rdoTodoke_saihaitatsumail_kbn0.Checked = True
                Else
                    Me.rdoTodoke_saihaitatsumail_kbn1.Checked = True
                End If
            End If


        End If
        frm.Dispose()
    End Sub

    Private Sub btnTodoke_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '電話番号により郵便番号、住所１，２、届け先１を検索する
        Dim in_kokyaku_tel As New TelCodeUtility.IN_REC_TYPE_AXS_STR
        Dim out_kokyaku_tel As New TelCodeUtility.OUT_REC_TYPE_AXS_STR

        in_kokyaku_tel.Telno = Me.txtTodoke_kokyaku_tel.Text
        in_kokyaku_tel.Tel_Eda = "0"

        'SHR-JIS共通DLL
        TelCodeUtility.TELCDCALL(in_kokyaku_tel, out_kokyaku_tel)

        '郵便番号 設定
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            Me.txtTodoke_kokyaku_zip.Text = out_kokyaku_tel.Post_No
        End If

        '届け先１ 設定
        If Me.txtTodoke_kokyaku1_nm.Enabled Then
            Me.txtTodoke_kokyaku1_nm.Text = out_kokyaku_tel.Name_Kj
        End If

        '住所1 設定
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            Me.txtTodoke_kokyaku_adr1.Text = out_kokyaku_tel.Adrs1_Kj
        End If

        '住所 2 設定
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            Me.txtTodoke_kokyaku_adr2.Text = out_kokyaku_tel.Adrs2_Kj
        End If
    End Sub

    ''' <summary>
    ''' Reads the code list named "郵便局名URL" and opens the code_nm of its first row with
    ''' Process.Start; an empty list does nothing.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim code As DataTable
        Dim url As String

        code = T070CodMst.GetCodeList("郵便局名URL")
        If code.Rows.Count > 0 Then

            url = DBHelper.GetString(code.Rows(0)("code_nm"))

            System.Diagnostics.Process.Start(url)

        End If

    End Sub

    ''' <summary>
    ''' 画面コントロールの有効・無効を設定する
    ''' </summary>
    ''' <param name="isEnabled"></param>
    ''' <remarks></remarks>
    Public Sub SetControls(ByVal isEnabled As Boolean)
        ' 項目設定エリア コントロールの初期化 START
        SetControlsEnable(isEnabled)
        SetControlsValue(isEnabled)
        ' 項目設定エリア コントロールの初期化 END
    End Sub

End Class
