' Binds a requester customer block (key code, phone, postal code, three address lines, two name
' lines, honorific, mail address and mail-notice choice) to its input controls, and fills those
' controls from stored data or lookups. On load it registers the controls under field-name keys in
' m_hsControl and appends them to m_Controls. Data comes in through SetInitData, which copies
' every non-Nothing head value, and through SetKokyakuData, which writes only into enabled
' controls. Button handlers convert a postal code to an address and back, pick an address in a
' dialog, or look up by phone number. After a conversion, the cursor moves to the last filled name
' or address field.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.CenterInterface
Imports jp.pelrora.LabelPrintClient.H02P01V01.ServiceBase

Partial Public Class ucl420107H02P01V01_Value_05_01

    ''' <summary>
    ''' Setup runs only at run time, because DesignMode is True while the designer hosts the
    ''' control. Without that guard, the lookups and map building would run inside the designer.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not Me.DesignMode Then
            Call cmbGoirai_keisho_kbn.SetItems(True)

            ' Select the second entry only when SetItems(True) produced more than one item. With 3
            ' items the index becomes 1; with 0 or 1 item the selection is left as SetItems set
            ' it.
            If 1 < Me.cmbGoirai_keisho_kbn.Items.Count Then
                Me.cmbGoirai_keisho_kbn.SelectedIndex = 1
            End If

            ' The map is rebuilt on every load, and each key is a field name tied to a list of
            ' controls. The zip key also carries both conversion buttons. All three address keys
            ' share the one address-select button, so that button sits in three lists.
            m_hsControl = New Hashtable
            Dim lsControls As New List(Of Control)

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_key_cd)
            m_hsControl("goirai_kokyaku_key_cd") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.chkGoirai_riyo_doitsu_kbn)
            m_hsControl("goirai_riyo_doitsu_kbn") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_tel)
            m_hsControl("goirai_kokyaku_tel") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_zip)
            lsControls.Add(Me.btnZipToAdr)
            lsControls.Add(Me.btnAdrToZip)
            m_hsControl("goirai_kokyaku_zip") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_adr1)
            lsControls.Add(Me.btnGoirai_kokyaku_adr)
            m_hsControl("goirai_kokyaku_adr1") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_adr2)
            lsControls.Add(Me.btnGoirai_kokyaku_adr)
            m_hsControl("goirai_kokyaku_adr2") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku_adr3)
            lsControls.Add(Me.btnGoirai_kokyaku_adr)
            m_hsControl("goirai_kokyaku_adr3") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku1_nm)
            m_hsControl("goirai_kokyaku1_nm") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_kokyaku2_nm)
            m_hsControl("goirai_kokyaku2_nm") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.cmbGoirai_keisho_kbn)
            m_hsControl("goirai_keisho_kbn") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.txtGoirai_mail1_adr)
            m_hsControl("goirai_mail1_adr") = lsControls

            lsControls = New List(Of Control)
            lsControls.Add(Me.rdoGoirai_todokemail_kbn0)
            lsControls.Add(Me.rdoGoirai_todokemail_kbn1)
            ' The panel holding the two radio buttons belongs only to this map entry and is not
            ' added to m_Controls below.
            lsControls.Add(Me.PnlGoirai_todokemail_kbn)
            m_hsControl("goirai_todokemail_kbn") = lsControls


            ' Only the input controls go into m_Controls, with no buttons and no panel, in the
            ' same order as the map keys. Add appends, and nothing here clears the list first.
            m_Controls.Add(Me.txtGoirai_kokyaku_key_cd)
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
        End If
    End Sub
    ''' <summary>
    ''' Copies customer values from the product row field by field, skipping any control that is
    ''' disabled. A locked field therefore keeps its current text instead of taking the row's value.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As T070CliMst.ProductRow)
        If Me.txtGoirai_kokyaku_key_cd.Enabled Then
            Me.txtGoirai_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        End If
        If Me.txtGoirai_kokyaku_tel.Enabled Then
            Me.txtGoirai_kokyaku_tel.Text = ProductRow.kokyaku_tel
        End If
        If Me.txtGoirai_kokyaku_zip.Enabled Then
            Me.txtGoirai_kokyaku_zip.Text = ProductRow.kokyaku_zip
        End If
        If Me.txtGoirai_kokyaku_adr1.Enabled Then
            Me.txtGoirai_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        End If
        If Me.txtGoirai_kokyaku_adr2.Enabled Then
            Me.txtGoirai_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        End If
        If Me.txtGoirai_kokyaku_adr3.Enabled Then
            Me.txtGoirai_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        End If
        If Me.txtGoirai_kokyaku1_nm.Enabled Then
            Me.txtGoirai_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        End If
        If Me.txtGoirai_kokyaku2_nm.Enabled Then
            Me.txtGoirai_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        End If
        ' And is not short-circuit, so GetString runs even when the combo is disabled. A blank
        ' honorific in the row leaves the current selection unchanged rather than clearing it.
        If Me.cmbGoirai_keisho_kbn.Enabled _
        And DBHelper.GetString(ProductRow.keisho_kbn) <> "" Then
            Me.cmbGoirai_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        End If

        If Me.txtGoirai_mail1_adr.Enabled Then
            Me.txtGoirai_mail1_adr.Text = ProductRow.mail1_adr
        End If
        ' One Enabled check on the first radio governs both buttons. A value of "1" checks the
        ' second button; every other value, including "0" and blank, checks the first.
        If Me.rdoGoirai_todokemail_kbn0.Enabled Then
            If ProductRow.todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            Else
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            End If
        End If

    End Sub

#Region "郵便番号/住所相互変換"
    ''' <summary>
    ''' 郵便番号変換ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZipToAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click

        ' Separators and mask placeholders are stripped, so "123-4567" becomes "1234567". A
        ' control showing only "___-____" yields an empty string and takes the error path.
        Dim zip As String = Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", "")
        Dim JISrow As Entity.T021PostalCodeList.PostalRow = Nothing

        If zip = String.Empty Then
            ' The message text comes from the message table by ID. Focus returns to the postal
            ' code box so the user can type a code straight away.
            MessageBox.Show(Utility.MessageManger.GetMessage("I0742010206"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtGoirai_kokyaku_zip.Focus()
            Exit Sub
        End If


        'EX住所を取得
        JISrow = Utility.JISUtility.ConvertZipToJis(Me.txtGoirai_kokyaku_zip.Value.ToString().Replace("-", "").Replace("_", ""))

        'JIS.ini変換はない場合処理終了
        If DBHelper.GetString(JISrow.AllPfcNme).Trim() = String.Empty Then
            ' A blank prefecture name in the lookup result is treated as no match. The handler
            ' then ends without a message, and the postal code and address stay as typed.
            Exit Sub
        End If

        ' A non-empty postal number from the lookup replaces the typed text. This write is not
        ' gated on the box being enabled.
        If JISrow.PslNum <> String.Empty Then
            Me.txtGoirai_kokyaku_zip.Text = JISrow.PslNum
        End If

        ' The same row and all five address and name boxes are handed to SetAddressDataForce,
        ' which runs before the cursor step.
        SetAddressDataForce(JISrow, Me.txtGoirai_kokyaku_adr1, Me.txtGoirai_kokyaku_adr2, Me.txtGoirai_kokyaku_adr3, Me.txtGoirai_kokyaku1_nm, Me.txtGoirai_kokyaku2_nm)

        ' If the system control row cannot be read, the handler stops before moving the cursor.
        ' Fields already filled above keep their new values.
        Dim drSysCtrl As Data.DataRow = T070SysControl.FindByPrimaryKey()

        'システムコントロールの参照に失敗事項
        If drSysCtrl Is Nothing Then
            '処理終了
            Exit Sub
        End If
        ' Cursor priority is name 2, then name 1, then address 3, address 2 and finally address 1.
        ' For example, with both names and address 3 blank but address 2 filled, the cursor lands
        ' in address 2. The same block appears in the other conversion handler and should be kept
        ' in step.
        If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
            If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
            Else
                SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
            End If
        ElseIf Me.txtGoirai_kokyaku_adr3.Text <> "" Then
            SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
        Else
            If Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
            Else
                SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 住所変換ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAdrToZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click

        Dim adr As String = Me.txtGoirai_kokyaku_adr1.Text.Trim() + Me.txtGoirai_kokyaku_adr2.Text.Trim() + Me.txtGoirai_kokyaku_adr3.Text.Trim()
        Dim JISrow As Entity.T021PostalCodeList.PostalRow = Nothing
        'EX郵便番号を取得
        Dim zip As String = String.Empty
        ' The first lookup takes the phone number and the three trimmed address parts. zip is read
        ' after the call, and a non-blank value counts as the result.
        SearchJisBridge.ShrJIS_GetZip(Me.txtGoirai_kokyaku_tel.Text.Trim(), Me.txtGoirai_kokyaku_adr1.Text.Trim(), Me.txtGoirai_kokyaku_adr2.Text.Trim(), Me.txtGoirai_kokyaku_adr3.Text.Trim(), zip)
        ' On a hit, this path sets the postal code, places the cursor and returns. It skips the
        ' system control check and leaves the address text as typed.
        If zip.Trim() <> String.Empty Then
            Me.txtGoirai_kokyaku_zip.Text = zip
            If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                    SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
                Else
                    SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
                End If
            ElseIf Me.txtGoirai_kokyaku_adr3.Text <> "" Then
                SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
            Else
                If Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                    SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
                Else
                    SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
                End If
            End If
            Exit Sub
        End If

        ' JIS2から取得できなかった場合JIS.iniから取得を行う
        Me.txtGoirai_kokyaku_zip.Text = String.Empty
        ' The postal code was cleared just before this second lookup, whether or not its box is
        ' enabled. If this lookup also fails, the box ends up empty.
        JISrow = Utility.JISUtility.ConvertJisToZip(Me.txtGoirai_kokyaku_adr1.Text.Trim(), Me.txtGoirai_kokyaku_adr2.Text.Trim(), Me.txtGoirai_kokyaku_adr3.Text.Trim())

        ' The address boxes are rewritten only when the postal box is enabled and a postal number
        ' came back, and they have no Enabled checks of their own. The split differs from the
        ' address dialog: the prefecture goes alone in address 1, the city part in address 2, and
        ' the local name joined to the aza/choume name in address 3.
        If Me.txtGoirai_kokyaku_zip.Enabled Then
            If DBHelper.GetString(JISrow.PslNum) <> "" Then
                Me.txtGoirai_kokyaku_zip.Text = JISrow.PslNum
                Me.txtGoirai_kokyaku_adr1.Text = JISrow.AllPfcNme.Trim()
                Me.txtGoirai_kokyaku_adr2.Text = JISrow.D20CtyDivWadTwnVlgNme.Trim()
                Me.txtGoirai_kokyaku_adr3.Text = JISrow.LclAdrNme.Trim() + JISrow.D62AzaChoumeNme.Trim()
            End If
        End If

        '10小口住所双方向修正
        If DBHelper.GetString(JISrow.Kokyaku_adr1) + DBHelper.GetString(JISrow.Kokyaku_adr2) + DBHelper.GetString(JISrow.Kokyaku_adr3) <> String.Empty Then

            ' When the row carries explicit address lines, they override what the step above
            ' wrote, one enabled box at a time. This step runs even when the postal box is
            ' disabled.
            If Me.txtGoirai_kokyaku_adr1.Enabled Then
                Me.txtGoirai_kokyaku_adr1.Text = DBHelper.GetString(JISrow.Kokyaku_adr1)
            End If
            If Me.txtGoirai_kokyaku_adr2.Enabled Then
                Me.txtGoirai_kokyaku_adr2.Text = DBHelper.GetString(JISrow.Kokyaku_adr2)
            End If
            If Me.txtGoirai_kokyaku_adr3.Enabled Then
                Me.txtGoirai_kokyaku_adr3.Text = DBHelper.GetString(JISrow.Kokyaku_adr3)
            End If

        End If

        '10小口企業名修正
        If DBHelper.GetString(JISrow.LrgLotCliNme).Trim() <> String.Empty Then
            ' A non-blank large-lot client name replaces name 1 and clears name 2, so a leftover
            ' second name line does not survive.
            If Me.txtGoirai_kokyaku1_nm.Enabled Then
                Me.txtGoirai_kokyaku1_nm.Text = JISrow.LrgLotCliNme
            End If
            If Me.txtGoirai_kokyaku2_nm.Enabled Then
                Me.txtGoirai_kokyaku2_nm.Text = String.Empty
            End If
        End If

        ' As in the other conversion handler, a missing system control row ends the handler before
        ' the cursor moves.
        Dim drSysCtrl As Data.DataRow = T070SysControl.FindByPrimaryKey()

        'システムコントロールの参照に失敗事項
        If drSysCtrl Is Nothing Then
            '処理終了
            Exit Sub
        End If

        ' Same cursor priority as above: name 2, name 1, address 3, address 2, address 1.
        If Me.txtGoirai_kokyaku1_nm.Text <> "" Or Me.txtGoirai_kokyaku2_nm.Text <> "" Then
            If Me.txtGoirai_kokyaku2_nm.Text <> "" Then
                SetCursor(Me.txtGoirai_kokyaku2_nm, 2)
            Else
                SetCursor(Me.txtGoirai_kokyaku1_nm, 2)
            End If
        ElseIf Me.txtGoirai_kokyaku_adr3.Text <> "" Then
            SetCursor(Me.txtGoirai_kokyaku_adr3, 2)
        Else
            If Me.txtGoirai_kokyaku_adr2.Text <> "" Then
                SetCursor(Me.txtGoirai_kokyaku_adr2, 2)
            Else
                SetCursor(Me.txtGoirai_kokyaku_adr1, 2)
            End If
        End If
    End Sub
#End Region

#Region "住所選択ボタン"

    ''' <summary>
    ''' 住所選択ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGoirai_kokyaku_adr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoirai_kokyaku_adr.Click

        Dim JISData As Entity.T021PostalCodeList.PostalRow = Nothing
        ' The dialog opens in the _NOCHANGE search type, seeded with the current phone number and
        ' the three address lines.
        Dim frm As New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE._NOCHANGE, Me.txtGoirai_kokyaku_tel.Text, Me.txtGoirai_kokyaku_adr1.Text, Me.txtGoirai_kokyaku_adr2.Text, Me.txtGoirai_kokyaku_adr3.Text)
        ' On cancel nothing is copied. The form is disposed at the end either way.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            JISData = frm.JISData

            ' The & operator treats Nothing as an empty string, so the address is updated only if
            ' at least one of the four name parts is present. Address 1 gets the prefecture joined
            ' with the city part, address 2 the local name, and address 3 the aza/choume name.
            If JISData.AllPfcNme & JISData.D20CtyDivWadTwnVlgNme & JISData.LclAdrNme & JISData.D62AzaChoumeNme <> String.Empty Then
                If Me.txtGoirai_kokyaku_zip.Enabled Then
                    Me.txtGoirai_kokyaku_zip.Text = JISData.PslNum
                End If
                If Me.txtGoirai_kokyaku_adr1.Enabled Then
                    Me.txtGoirai_kokyaku_adr1.Text = JISData.AllPfcNme & JISData.D20CtyDivWadTwnVlgNme
                End If
                If Me.txtGoirai_kokyaku_adr2.Enabled Then
                    Me.txtGoirai_kokyaku_adr2.Text = JISData.LclAdrNme
                End If
                If Me.txtGoirai_kokyaku_adr3.Enabled Then
                    Me.txtGoirai_kokyaku_adr3.Text = JISData.D62AzaChoumeNme
                End If

            End If
            ' The client name step does not depend on the address step. A dialog result with only
            ' a large-lot client name still rewrites name 1 and clears name 2.
            If DBHelper.GetString(JISData.LrgLotCliNme).Trim() <> String.Empty Then
                If Me.txtGoirai_kokyaku1_nm.Enabled Then
                    Me.txtGoirai_kokyaku1_nm.Text = JISData.LrgLotCliNme
                End If
                If Me.txtGoirai_kokyaku2_nm.Enabled Then
                    Me.txtGoirai_kokyaku2_nm.Text = String.Empty
                End If
            End If

        End If
        frm.Dispose()

    End Sub

#End Region 'Fin住所選択ボタン

#Region "顧客参照(電話番号)"

    ''' <summary>
    ''' Looks up customer details by phone number and copies the reply into the form.
    ''' </summary>
    Private Sub btnGoirai_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pREC_AXS_STR As New TelCodeUtility.IN_REC_TYPE_AXS_STR
        Dim Rec_TEL_O As New TelCodeUtility.OUT_REC_TYPE_AXS_STR

        pREC_AXS_STR.Telno = Me.txtGoirai_kokyaku_tel.Text
        ' The branch number is fixed at "0", so only the base number typed by the user is sent.
        pREC_AXS_STR.Tel_Eda = "0"

        TelCodeUtility.TELCDCALL(pREC_AXS_STR, Rec_TEL_O)

        ' No check of the lookup outcome comes before these copies, so whatever the output record
        ' holds replaces each enabled box. Address 3, name 2 and the honorific are not touched
        ' here.
        If Me.txtGoirai_kokyaku_zip.Enabled Then Me.txtGoirai_kokyaku_zip.Text = Rec_TEL_O.Post_No            '郵便番号
        If Me.txtGoirai_kokyaku1_nm.Enabled Then Me.txtGoirai_kokyaku1_nm.Text = Rec_TEL_O.Name_Kj             '企業／個人名1
        If Me.txtGoirai_kokyaku_adr1.Enabled Then Me.txtGoirai_kokyaku_adr1.Text = Rec_TEL_O.Adrs1_Kj          '住所(都道府県/郡市区町/番地)
        If Me.txtGoirai_kokyaku_adr2.Enabled Then Me.txtGoirai_kokyaku_adr2.Text = Rec_TEL_O.Adrs2_Kj          '住所(それ以降）

    End Sub
#End Region 'Fin顧客参照(電話番号)

#Region "初期データをセット"

    ''' <summary>
    ''' Restores saved header values. Only Nothing is skipped, and Enabled is ignored, unlike in
    ''' SetKokyakuData. An empty string is not Nothing, so it clears the matching box.
    ''' </summary>
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)


        If Not argData.Head.goirai_kokyaku1_nm Is Nothing Then
            Me.txtGoirai_kokyaku1_nm.Text = argData.Head.goirai_kokyaku1_nm
        End If
        If Not argData.Head.goirai_kokyaku2_nm Is Nothing Then
            Me.txtGoirai_kokyaku2_nm.Text = argData.Head.goirai_kokyaku2_nm
        End If

        If Not argData.Head.goirai_keisho_kbn Is Nothing Then
            ' A blank or whitespace-only honorific is mapped to "0" instead of being set as is.
            If argData.Head.goirai_keisho_kbn.Trim() = "" Then
                Me.cmbGoirai_keisho_kbn.SelectedValue = "0"
            Else
                Me.cmbGoirai_keisho_kbn.SelectedValue = argData.Head.goirai_keisho_kbn
            End If
        End If
        If Not argData.Head.goirai_kokyaku_adr1 Is Nothing Then
            Me.txtGoirai_kokyaku_adr1.Text = argData.Head.goirai_kokyaku_adr1
        End If
        If Not argData.Head.goirai_kokyaku_adr2 Is Nothing Then
            Me.txtGoirai_kokyaku_adr2.Text = argData.Head.goirai_kokyaku_adr2
        End If
        If Not argData.Head.goirai_kokyaku_adr3 Is Nothing Then
            Me.txtGoirai_kokyaku_adr3.Text = argData.Head.goirai_kokyaku_adr3
        End If
        If Not argData.Head.goirai_kokyaku_tel Is Nothing Then
            Me.txtGoirai_kokyaku_tel.Text = argData.Head.goirai_kokyaku_tel
        End If
        If Not argData.Head.goirai_kokyaku_zip Is Nothing Then
            Me.txtGoirai_kokyaku_zip.Text = argData.Head.goirai_kokyaku_zip
        End If
        If Not argData.Head.goirai_mail1_adr Is Nothing Then
            Me.txtGoirai_mail1_adr.Text = argData.Head.goirai_mail1_adr
        End If
        If Not argData.Head.goirai_kokyaku_key_cd Is Nothing Then
            Me.txtGoirai_kokyaku_key_cd.Text = argData.Head.goirai_kokyaku_key_cd
        End If
        If Not argData.Head.goirai_todokemail_kbn Is Nothing Then
            ' The first button is checked as a default before the value test. A value such as "2"
            ' matches neither branch and leaves the first button checked.
            Me.rdoGoirai_todokemail_kbn0.Checked = True

            If argData.Head.goirai_todokemail_kbn = "0" Then
                Me.rdoGoirai_todokemail_kbn0.Checked = True
            ElseIf argData.Head.goirai_todokemail_kbn = "1" Then
                Me.rdoGoirai_todokemail_kbn1.Checked = True
            End If
        End If

    End Sub

#End Region 'Fin初期データをセット


End Class
