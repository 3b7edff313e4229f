' Runs the requester section of a label entry screen as a user control. It covers requester phone,
' zip, three address lines, two name lines, honorific, mail address and the
' delivery-completion-mail choice. On load it registers these controls under field-name keys in
' m_hsControl and lists the input controls in m_Controls. SetInitData and SetKokyakuData push
' values in from a transaction record or a customer product row. The button handlers look up an
' address from the zip, a zip from the address, or an address through a search dialog, then move
' the cursor to the last filled name or address box.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection

Public Class ucl420107H02P01V01_Value_05_03
    ''' <summary>
    ''' All setup is skipped in the designer, so the combo contents and control maps are built only
    ''' at run time. Each key in m_hsControl matches a requester field name read by SetInitData and
    ''' maps to every control that edits or acts on that field.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 自由設定項目(部品)用のキー設定
        If Me.DesignMode = False Then
            ' コンボボックス内容設定
            Me.cmbGoirai_keisho_kbn.SetItems(True)

            ' Index 1 is selected only when at least two items exist, so an empty or single-item
            ' list keeps its default selection instead of failing on an out-of-range index.
            If Me.cmbGoirai_keisho_kbn.Items.Count > 1 Then
                ' 敬称は『様』を初期設定
                Me.cmbGoirai_keisho_kbn.SelectedIndex = 1
            End If

            'カスタマイズ部品用初期化
            m_hsControl = New Hashtable
            Dim tmpctrllist As New List(Of Control)

            m_hsControl("goirai_kokyaku_key_cd") = New List(Of Control) From {txtGoirai_kokyaku_key_cd}
            m_hsControl("goirai_riyo_doitsu_kbn") = New List(Of Control) From {chkGoirai_riyo_doitsu_kbn}

            tmpctrllist = New List(Of Control)
            tmpctrllist.Add(txtGoirai_kokyaku_tel)
            m_hsControl("goirai_kokyaku_tel") = tmpctrllist

            ' The zip key lists the zip box together with both conversion buttons, so anything
            ' that works through this key's list reaches the buttons as well.
            tmpctrllist = New List(Of Control)
            tmpctrllist.Add(txtGoirai_kokyaku_zip)
            tmpctrllist.Add(btnZipToAdr)
            tmpctrllist.Add(btnAdrToZip)
            m_hsControl("goirai_kokyaku_zip") = tmpctrllist

            ' btnGoirai_kokyaku_adr is shared by all three address keys, so the same button sits
            ' in three lists at once.
            m_hsControl("goirai_kokyaku_adr1") = New List(Of Control) From {txtGoirai_kokyaku_adr1, btnGoirai_kokyaku_adr}
            m_hsControl("goirai_kokyaku_adr2") = New List(Of Control) From {txtGoirai_kokyaku_adr2, btnGoirai_kokyaku_adr}
            m_hsControl("goirai_kokyaku_adr3") = New List(Of Control) From {txtGoirai_kokyaku_adr3, btnGoirai_kokyaku_adr}
            m_hsControl("goirai_kokyaku1_nm") = New List(Of Control) From {txtGoirai_kokyaku1_nm}
            m_hsControl("goirai_kokyaku2_nm") = New List(Of Control) From {txtGoirai_kokyaku2_nm}
            m_hsControl("goirai_keisho_kbn") = New List(Of Control) From {cmbGoirai_keisho_kbn}
            m_hsControl("goirai_mail1_adr") = New List(Of Control) From {txtGoirai_mail1_adr}

            ' The delivery-mail key holds both radio buttons and the panel that groups them.
            m_hsControl("goirai_todokemail_kbn") = New List(Of Control) From {rdoGoirai_todokemail_kbn0, rdoGoirai_todokemail_kbn1, PnlGoirai_todokemail_kbn}

            ' m_Controls receives only the input controls, in this order; the buttons and the
            ' panel registered above are left out.
            m_Controls.Add(txtGoirai_kokyaku_key_cd)
            m_Controls.Add(chkGoirai_riyo_doitsu_kbn)
            m_Controls.Add(txtGoirai_kokyaku_tel)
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
        End If
    End Sub

    ''' <summary>
    ''' Copies a customer product row into the boxes, writing only to enabled controls, so a
    ''' disabled field keeps whatever it already shows.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As Entity.T070CliMst.ProductRow)
        ' 依頼者顧客キーコード
        If Me.txtGoirai_kokyaku_key_cd.Enabled Then
            Me.txtGoirai_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        End If
        ' 依頼者顧客TEL
        If Me.txtGoirai_kokyaku_tel.Enabled Then
            Me.txtGoirai_kokyaku_tel.Text = ProductRow.kokyaku_tel
        End If
        ' 依頼者顧客ZIP
        If Me.txtGoirai_kokyaku_zip.Enabled Then
            Me.txtGoirai_kokyaku_zip.Text = ProductRow.kokyaku_zip
        End If
        ' 依頼者顧客住所1
        If Me.txtGoirai_kokyaku_adr1.Enabled Then
            Me.txtGoirai_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        End If
        ' 依頼者顧客住所2
        If Me.txtGoirai_kokyaku_adr2.Enabled Then
            Me.txtGoirai_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        End If
        ' 依頼者顧客住所3
        If Me.txtGoirai_kokyaku_adr3.Enabled Then
            Me.txtGoirai_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        End If
        ' 依頼者顧客名1
        If Me.txtGoirai_kokyaku1_nm.Enabled Then
            Me.txtGoirai_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        End If
        ' 依頼者顧客名2
        If Me.txtGoirai_kokyaku2_nm.Enabled Then
            Me.txtGoirai_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        End If
        ' 敬称区分
        If Me.cmbGoirai_keisho_kbn.Enabled And DBHelper.GetString(ProductRow.keisho_kbn) <> "" Then
            Me.cmbGoirai_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        End If
        ' メールアドレス
        If Me.txtGoirai_mail1_adr.Enabled Then
            Me.txtGoirai_mail1_adr.Text = ProductRow.mail1_adr
        End If
        ' お届け完了メール
        If Me.rdoGoirai_todokemail_kbn0.Enabled Then
            If ProductRow.todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            Else
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads Value rather than Text and strips hyphens and underscores, so "123-4567" becomes
    ''' "1234567", and a box holding only separators counts as empty.
    ''' </summary>
    Private Sub btnZipToAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click
        ' 郵便番号未入力の場合エラー
        Dim txtPostNo As String = Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
        If "" = txtPostNo Then
            MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage("I0742010206"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtGoirai_kokyaku_zip.Focus()

            Return
        End If

        ' JISデータの取得
        Dim PostRow As Entity.T021PostalCodeList.PostalRow = New Entity.T021PostalCodeList.PostalRow
        ' The lookup receives the same stripped number that was checked above.
        PostRow = Utility.JISUtility.ConvertZipToJis(Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))

        ' A blank prefecture name is treated as no match, and the handler returns without a
        ' message and without changing any box.
        If DBHelper.GetString(PostRow.AllPfcNme).Trim = "" Then
            Return
        End If

        'Zipコードを上書きする
        If PostRow.PslNum <> String.Empty Then
            Me.txtGoirai_kokyaku_zip.Text = PostRow.PslNum
        End If

        'Zip郵便局から住所1.2.3をセットする
        ServiceBase.SetAddressDataForce(PostRow, txtGoirai_kokyaku_adr1, txtGoirai_kokyaku_adr2, txtGoirai_kokyaku_adr3, txtGoirai_kokyaku1_nm, txtGoirai_kokyaku2_nm)

        ' Cursor placement runs only when the system control row exists. Priority is name 2, name
        ' 1, then address 3, 2, 1. With name 1 "A" and name 2 empty, the cursor goes to name 1.
        ' With both names empty and address 3 filled, it goes to address 3.
        Dim dr As DataRow = Entity.T070SysControl.FindByPrimaryKey()
        If Not dr Is Nothing Then
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ShrJIS_GetZip is tried first with the phone and the three trimmed address lines, and its
    ''' result lands in strZipNo. A non-blank result ends the handler after cursor placement, so the
    ''' JIS conversion below runs only when that lookup yields nothing.
    ''' </summary>
    Private Sub btnAdrToZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click

        '住所連結する
        Dim stradr As String = Me.txtGoirai_kokyaku_adr1.Text.Trim & Me.txtGoirai_kokyaku_adr2.Text.Trim & Me.txtGoirai_kokyaku_adr3.Text.Trim
        Dim PostRow As Entity.T021PostalCodeList.PostalRow = New Entity.T021PostalCodeList.PostalRow
        Dim strZipNo As String = String.Empty
        SearchJisBridge.ShrJIS_GetZip(Me.txtGoirai_kokyaku_tel.Text.Trim, Me.txtGoirai_kokyaku_adr1.Text.Trim, Me.txtGoirai_kokyaku_adr2.Text.Trim, Me.txtGoirai_kokyaku_adr3.Text.Trim, strZipNo)
        If strZipNo.Trim <> String.Empty Then
            Me.txtGoirai_kokyaku_zip.Text = strZipNo

            'お客様名(1,2)が空ならカーソルを飛ばす
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If
            End If

            Exit Sub
        End If

        ' Clearing the zip first means a failed fallback lookup leaves the box empty rather than
        ' showing the old number.
        Me.txtGoirai_kokyaku_zip.Text = String.Empty

        '住所⇒郵便番号
        PostRow = Utility.JISUtility.ConvertJisToZip(Me.txtGoirai_kokyaku_adr1.Text.Trim, Me.txtGoirai_kokyaku_adr2.Text.Trim, Me.txtGoirai_kokyaku_adr3.Text.Trim)

        '郵便番号を表示する
        If Me.txtGoirai_kokyaku_zip.Enabled Then
            If DBHelper.GetString(PostRow.PslNum) <> String.Empty Then
                Me.txtGoirai_kokyaku_zip.Text = PostRow.PslNum
                Me.txtGoirai_kokyaku_adr1.Text = PostRow.AllPfcNme.Trim
                Me.txtGoirai_kokyaku_adr2.Text = PostRow.D20CtyDivWadTwnVlgNme.Trim
                Me.txtGoirai_kokyaku_adr3.Text = PostRow.LclAdrNme.Trim & PostRow.D62AzaChoumeNme.Trim
            End If
        End If

        ' Customer address values in the result override the normalized lines when any of the
        ' three is non-empty. Each enabled line is then written, even with an empty string.
        If DBHelper.GetString(PostRow.Kokyaku_adr1) & DBHelper.GetString(PostRow.Kokyaku_adr2) & DBHelper.GetString(PostRow.Kokyaku_adr3) <> String.Empty Then
            '顧客住所を設定
            If Me.txtGoirai_kokyaku_adr1.Enabled Then
                Me.txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(PostRow.Kokyaku_adr1)
            End If
            If Me.txtGoirai_kokyaku_adr2.Enabled Then
                Me.txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(PostRow.Kokyaku_adr2)
            End If
            If Me.txtGoirai_kokyaku_adr3.Enabled Then
                Me.txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(PostRow.Kokyaku_adr3)
            End If
        End If

        ' A non-blank large-lot client name replaces name 1 and clears name 2, so a stale second
        ' line does not follow the new name.
        If DBHelper.GetString(PostRow.LrgLotCliNme).Trim <> "" Then
            If Me.txtGoirai_kokyaku1_nm.Enabled Then
                Me.txtGoirai_kokyaku1_nm.Text = PostRow.LrgLotCliNme
            End If
            If Me.txtGoirai_kokyaku2_nm.Enabled Then
                Me.txtGoirai_kokyaku2_nm.Text = String.Empty
            End If
        End If

        ' Uses the same placement rule as the zip-to-address handler, applied to the boxes as the
        ' writes above left them.
        Dim dr As DataRow = Entity.T070SysControl.FindByPrimaryKey()
        If Not dr Is Nothing Then
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku1_nm, 2)
                End If
            Else
                If Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr3, 2)
                ElseIf Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(txtGoirai_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the address search dialog seeded with the current phone and address lines, and applies
    ''' its JISData only when the user confirms with OK.
    ''' </summary>
    Private Sub btnGoirai_kokyaku_adr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoirai_kokyaku_adr.Click
        Dim NowPost As Entity.T021PostalCodeList.PostalRow = New Entity.T021PostalCodeList.PostalRow

        Dim Jyusyo As SubJyusyoForm = New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.ADDRESS, txtGoirai_kokyaku_tel.Text, txtGoirai_kokyaku_adr1.Text, txtGoirai_kokyaku_adr2.Text, txtGoirai_kokyaku_adr3.Text)
        If Jyusyo.ShowDialog = DialogResult.OK Then
            NowPost = Jyusyo.JISData

            If NowPost.AllPfcNme & NowPost.D20CtyDivWadTwnVlgNme & NowPost.LclAdrNme & NowPost.D62AzaChoumeNme <> String.Empty Then
                If Me.txtGoirai_kokyaku_zip.Enabled Then
                    Me.txtGoirai_kokyaku_zip.Text = NowPost.PslNum
                End If
                If Me.txtGoirai_kokyaku_adr1.Enabled Then
                    Me.txtGoirai_kokyaku_adr1.Text = NowPost.AllPfcNme & NowPost.D20CtyDivWadTwnVlgNme
                End If
                If Me.txtGoirai_kokyaku_adr2.Enabled Then
                    Me.txtGoirai_kokyaku_adr2.Text = NowPost.LclAdrNme
                End If
                If Me.txtGoirai_kokyaku_adr3.Enabled Then
                    Me.txtGoirai_kokyaku_adr3.Text = NowPost.D62AzaChoumeNme
                End If
            End If

            ' As in the address-to-zip handler, a large-lot client name replaces name 1 and clears
            ' name 2 in enabled boxes.
            If DBHelper.GetString(NowPost.LrgLotCliNme).Trim <> "" Then
                If Me.txtGoirai_kokyaku1_nm.Enabled Then
                    Me.txtGoirai_kokyaku1_nm.Text = NowPost.LrgLotCliNme
                End If
                If Me.txtGoirai_kokyaku2_nm.Enabled Then
                    Me.txtGoirai_kokyaku2_nm.Text = String.Empty
                End If
            End If
        End If
        ' The dialog is disposed whether or not OK was chosen.
        Jyusyo.Dispose()
    End Sub

    Private Sub btnGoirai_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tel_inrec As TelCodeUtility.IN_REC_TYPE_AXS_STR = New TelCodeUtility.IN_REC_TYPE_AXS_STR()
        Dim tel_outrec As TelCodeUtility.OUT_REC_TYPE_AXS_STR = New TelCodeUtility.OUT_REC_TYPE_AXS_STR()
        tel_inrec.Telno = Me.txtGoirai_kokyaku_tel.Text
        tel_inrec.Tel_Eda = "0"
        TelCodeUtility.TELCDCALL(tel_inrec, tel_outrec)

            ' 郵便番号
            If Me.txtGoirai_kokyaku_zip.Enabled Then
                Me.txtGoirai_kokyaku_zip.Text = tel_outrec.Post_No
            End If
            ' 顧客名
            If Me.txtGoirai_kokyaku1_nm.Enabled Then
                Me.txtGoirai_kokyaku1_nm.Text = tel_outrec.Name_Kj
            End If
            ' 顧客住所1
            If Me.txtGoirai_kokyaku_adr1.Enabled Then
                Me.txtGoirai_kokyaku_adr1.Text = tel_outrec.Adrs1_Kj
            End If
            ' 顧客住所2
            If Me.txtGoirai_kokyaku_adr2.Enabled Then
                Me.txtGoirai_kokyaku_adr2.Text = tel_outrec.Adrs2_Kj
            End If
    End Sub

    ''' <summary>
    ''' Loads a saved transaction's requester fields. A field that is Nothing leaves its control
    ''' untouched, and unlike SetKokyakuData no Enabled check is made.
    ''' </summary>
    Public Sub SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' ご依頼主名１
        If Not argData.Head.goirai_kokyaku1_nm Is Nothing Then
            Me.txtGoirai_kokyaku1_nm.Text = argData.Head.goirai_kokyaku1_nm
        End If
        ' ご依頼主名２
        If Not argData.Head.goirai_kokyaku2_nm Is Nothing Then
            Me.txtGoirai_kokyaku2_nm.Text = argData.Head.goirai_kokyaku2_nm
        End If
        ' ご依頼主敬称区分
        If Not argData.Head.goirai_keisho_kbn Is Nothing Then
            ' A blank or whitespace-only honorific maps to "0"; any other value is assigned as it
            ' stands.
            If argData.Head.goirai_keisho_kbn.Trim = "" Then
                Me.cmbGoirai_keisho_kbn.SelectedValue = "0"
            Else
                Me.cmbGoirai_keisho_kbn.SelectedValue = argData.Head.goirai_keisho_kbn
            End If
        End If

        ' 依頼主住所１
        If Not argData.Head.goirai_kokyaku_adr1 Is Nothing Then
            Me.txtGoirai_kokyaku_adr1.Text = argData.Head.goirai_kokyaku_adr1
        End If
        ' 依頼主住所２
        If Not argData.Head.goirai_kokyaku_adr2 Is Nothing Then
            Me.txtGoirai_kokyaku_adr2.Text = argData.Head.goirai_kokyaku_adr2
        End If
        ' 依頼主住所３
        If Not argData.Head.goirai_kokyaku_adr3 Is Nothing Then
            Me.txtGoirai_kokyaku_adr3.Text = argData.Head.goirai_kokyaku_adr3
        End If
        ' ご依頼主TEL
        If Not argData.Head.goirai_kokyaku_tel Is Nothing Then
            Me.txtGoirai_kokyaku_tel.Text = argData.Head.goirai_kokyaku_tel
        End If
        ' ご依頼主郵便番号
        If Not argData.Head.goirai_kokyaku_zip Is Nothing Then
            Me.txtGoirai_kokyaku_zip.Text = argData.Head.goirai_kokyaku_zip
        End If
        ' ご依頼主メール１
        If Not argData.Head.goirai_mail1_adr Is Nothing Then
            Me.txtGoirai_mail1_adr.Text = argData.Head.goirai_mail1_adr
        End If
        ' ご依頼主顧客コード
        If Not argData.Head.goirai_kokyaku_key_cd Is Nothing Then
            Me.txtGoirai_kokyaku_key_cd.Text = argData.Head.goirai_kokyaku_key_cd
        End If
        ' お届け完了メール区分
        If Not argData.Head.goirai_todokemail_kbn Is Nothing Then
            ' The first radio button is checked before the comparison. Any non-null value other
            ' than "1", such as "2" or "", therefore ends with the first button checked, and only
            ' "1" switches to the second.
            Me.rdoGoirai_todokemail_kbn0.Checked = True
            If argData.Head.goirai_todokemail_kbn = "0" Then
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            ElseIf argData.Head.goirai_todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End If


    End Sub
End Class
