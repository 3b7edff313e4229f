' Builds a collapsible pickup-requester panel with ship date and zone, a link-shop selector or
' office-name box, and customer code, phone, postal code, three address lines, two names and an
' honorific. On load it fills the combos and registers its inputs in the inherited m_hsControl and
' m_Controls collections. SetView reads the first link row and picks one of two modes: free entry
' (syuka_renkei_kbn "2", fields enabled) or pick-from-list (kbn "1", fields disabled, combo bound
' to the link table). In list mode a selection copies that row's saki_* columns into the fields
' and shows the office name, and ClearView resets the link codes and kbn to "0" when nothing is
' chosen. The postal and address buttons convert in either direction and then move the cursor by
' one shared precedence, while SetKokyakuData and SetInitData fill fields from caller rows.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class ucl420107H02P01V01_Value_12
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

#Region "メンバ"

    ''' <summary>
    ''' Set from the selected combo row in the selection handler and used there for the office
    ''' lookup; blanked when the selection is cleared and by ClearView.
    ''' </summary>
    Public lin_shop_cop_cd, lin_shop_cd As String
    ''' <summary>
    ''' Set to "2" by SetView when the first link row has a blank lin_shop_nm, "1" when it has one,
    ''' and "0" by ClearView; the parameterless SetControlEnabled reads it, and any value other than
    ''' "1" or "2", including Nothing before SetView runs, leaves the enabled state unchanged.
    ''' </summary>
    Public syuka_renkei_kbn As String
    ''' <summary>
    ''' True only while SetView runs, so that binding the combo's DataSource and setting
    ''' SelectedIndex to -1 there don't run the selection handler's clearing or copying logic.
    ''' </summary>
    Private _IsInitialize As Boolean

#End Region

#Region "追加プロパティ"

    ''' <summary>
    ''' Read at the top of the combo's SelectedIndexChanged handler, which returns at once while
    ''' this is True.
    ''' </summary>
    Public Property IsInitialize() As Boolean
        Get
            Return _IsInitialize
        End Get
        Set(ByVal value As Boolean)
            _IsInitialize = value
        End Set
    End Property

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' Starts False so the selection handler reacts from the first user choice onward.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        IsInitialize = False
    End Sub

#End Region

#Region "イベントハンドラー"

    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub otodoke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Skips filling combos and registering controls when the control is hosted in the
        ' designer.
        If Not Me.DesignMode Then
            '文字設定
            Me.cmbLin_shop_cop_cd.SetItems()
            Me.cmbSyuka_keisho_kbn.SetItems()
            Me.cmbSyuka_zon_kbn.SetItems()

            'コントロール集合にコントロールを追加
            '配列に格納 Start
            Me.m_hsControl = New Hashtable

            Dim ctlist As New List(Of Control)

            '敬称区分表示値セット
            If Me.cmbSyuka_keisho_kbn.Items.Count > 1 Then
                ' With at least two items the second becomes the default honorific; with zero or
                ' one item the guard avoids an out-of-range index and the selection is left as it
                ' is.
                Me.cmbSyuka_keisho_kbn.SelectedIndex = 1
            End If

            ' Each key maps a field name to the controls that belong to it; some keys group
            ' several controls, such as syuka_ymd with its date button and zone combo, the first
            ' address key with all three address boxes and both conversion buttons, and the first
            ' name key with both names and the honorific.
            Me.m_hsControl("syuka_iraisaki_tensho_cd") = New List(Of Control) From {txtSyuka_iraisaki_tensho_cd}
            Me.m_hsControl("lin_shop_cop_cd") = New List(Of Control) From {cmbLin_shop_cop_cd}
            Me.m_hsControl("syuka_kokyaku_zip") = New List(Of Control) From {txtSyuka_kokyaku_zip}
            Me.m_hsControl("syuka_ymd") = New List(Of Control) From {txtSyuka_ymd, Me.btnSyuka_ymd, Me.cmbSyuka_zon_kbn}

            ctlist = New List(Of Control) From {txtSyuka_kokyaku_adr1, txtSyuka_kokyaku_adr2, txtSyuka_kokyaku_adr3, _
                                                btnZipToAdr, btnAdrToZip}
            Me.m_hsControl("syuka_kokyaku_adr1") = ctlist
            ctlist = New List(Of Control) From {txtSyuka_kokyaku1_nm, txtSyuka_kokyaku2_nm, cmbSyuka_keisho_kbn}
            Me.m_hsControl("syuka_kokyaku1_nm") = ctlist

            Me.m_hsControl("syuka_kokyaku_key_cd") = New List(Of Control) From {txtSyuka_kokyaku_key_cd}
            Me.m_hsControl("syuka_kokyaku_tel") = New List(Of Control) From {txtSyuka_kokyaku_tel}
            ' Twelve input controls are registered here in this order; the buttons and the
            ' office-name text box are not included.
            Me.m_Controls.Add(Me.txtSyuka_ymd)
            Me.m_Controls.Add(Me.cmbSyuka_zon_kbn)
            Me.m_Controls.Add(Me.cmbLin_shop_cop_cd)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_key_cd)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_tel)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_zip)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_adr1)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_adr2)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku_adr3)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku1_nm)
            Me.m_Controls.Add(Me.txtSyuka_kokyaku2_nm)
            Me.m_Controls.Add(Me.cmbSyuka_keisho_kbn)
            '配列に格納 End

            'お客様コードは変換元データによりenabled変更する為false
            Me.txtSyuka_kokyaku_key_cd.CanCustomilze = False
            ' These nine controls are exactly the inputs that SetControlEnabled switches, while
            ' the ship date, zone and link combo keep their customizable setting.
            Me.txtSyuka_kokyaku_tel.CanCustomilze = False
            Me.txtSyuka_kokyaku_zip.CanCustomilze = False
            Me.txtSyuka_kokyaku_adr1.CanCustomilze = False
            Me.txtSyuka_kokyaku_adr2.CanCustomilze = False
            Me.txtSyuka_kokyaku_adr3.CanCustomilze = False
            Me.txtSyuka_kokyaku1_nm.CanCustomilze = False
            Me.txtSyuka_kokyaku2_nm.CanCustomilze = False
            Me.cmbSyuka_keisho_kbn.CanCustomilze = False

        End If
    End Sub

    ''' <summary>
    ''' 郵便番号⇒住所変換
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZipToAdr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click
        Dim sysCntrlDt As DataRow     'システム制御マスタ
        Dim Zipdt As Entity.T021PostalCodeList.PostalRow
        Dim tstZip As String
        ' Hyphens and underscores are stripped before the emptiness test, so a box showing only
        ' separators, such as "___-____", becomes "" and clears the address instead of running a
        ' lookup.
        tstZip = Me.txtSyuka_kokyaku_zip.Value.ToString.ToString.Replace("-", "").Replace("_", "")
        '住所変換処理
        Zipdt = New Entity.T021PostalCodeList.PostalRow
        ' An empty postal code blanks only the three address boxes; the names stay as they are and
        ' no cursor move happens.
        If tstZip = String.Empty Then
            Me.txtSyuka_kokyaku_adr1.Text = String.Empty
            Me.txtSyuka_kokyaku_adr2.Text = String.Empty
            Me.txtSyuka_kokyaku_adr3.Text = String.Empty
            Return
        End If
        '郵便番号から住所を変換
        Zipdt = Utility.JISUtility.ConvertZipToJis(Me.txtSyuka_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", ""))
        ' A blank prefecture name in the result counts as no match, leaving the postal code and
        ' address exactly as typed and the cursor where it was.
        If Byd.Connection.DBHelper.GetString(Zipdt.AllPfcNme).Trim = String.Empty Then
            Exit Sub
        End If
        ' The code returned by the lookup replaces the typed one only when the postal box is
        ' enabled.
        If Zipdt.PslNum <> String.Empty And Me.txtSyuka_kokyaku_zip.Enabled = True Then
            Me.txtSyuka_kokyaku_zip.Text = Zipdt.PslNum
        End If
        ' The matched row is handed to the shared helper together with the three address boxes and
        ' both name boxes, and the cursor choice below depends on what those boxes hold
        ' afterwards.
        Call ServiceBase.SetAddressDataForce(Zipdt, Me.txtSyuka_kokyaku_adr1, _
                                             Me.txtSyuka_kokyaku_adr2, _
                                             Me.txtSyuka_kokyaku_adr3, _
                                             Me.txtSyuka_kokyaku1_nm, _
                                             Me.txtSyuka_kokyaku2_nm)

        'システム制御マスタ
        sysCntrlDt = Entity.T070SysControl.FindByPrimaryKey()
        ' The cursor is placed only when the system control row exists; the rule is name 2 if it
        ' has text, else name 1 when either name has text, else address 3, address 2, address 1,
        ' so with empty names, an empty address 3 and address 2 "X" it lands on address 2.
        If Not sysCntrlDt Is Nothing Then

            '2014/08/20 -Start CUST_1.1.2-
            If Me.txtSyuka_kokyaku1_nm.Text <> "" Or Me.txtSyuka_kokyaku2_nm.Text <> "" Then

                ' Text is compared untrimmed, so a box holding only spaces counts as filled; the
                ' same precedence appears twice more in the address-to-zip handler and the copies
                ' must stay aligned.
                If Me.txtSyuka_kokyaku2_nm.Text <> "" Then

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku2_nm, 2)
                Else

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku1_nm, 2)
                End If
            Else
                '2014/08/20 -End CUST_1.1.2-
                If Me.txtSyuka_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr3, 2)

                ElseIf Me.txtSyuka_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 住所⇒郵便番号をクリックしたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>住所１と住所２から検索するように仕様変え</remarks>
    Private Sub btnAdrToZip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click
        Dim sysCntrlDt As DataRow     'システム制御マスタ
        Dim Zip As String
        '住所１、住所２、住所３がnullの時、
        '住所⇒郵便番号ボタンを押すと、ブランクが市区町村名称まで＊にする
        Dim tstAddr As String

        tstAddr = Me.txtSyuka_kokyaku_adr1.Text.Trim + Me.txtSyuka_kokyaku_adr2.Text.Trim + Me.txtSyuka_kokyaku_adr3.Text.Trim

        '住所変換処理
        Dim zipArray As Entity.T021PostalCodeList.PostalRow
        zipArray = New Entity.T021PostalCodeList.PostalRow
        Zip = String.Empty
        '汎用照会との連携
        SearchJisBridge.ShrJIS_GetZip(Me.txtSyuka_kokyaku_tel.Text.Trim, Me.txtSyuka_kokyaku_adr1.Text.Trim, _
                                      Me.txtSyuka_kokyaku_adr2.Text.Trim, Me.txtSyuka_kokyaku_adr3.Text.Trim, _
                                      Zip)
        ' Zip is read back after the bridge call; a non-blank result is written to the postal box
        ' even when it is disabled, the cursor moves without checking the system control row, and
        ' the handler returns without touching the address boxes.
        If Zip.Trim <> String.Empty Then
            Me.txtSyuka_kokyaku_zip.Text = Zip


            '2014/08/20 -Start CUST_1.1.2-
            If Me.txtSyuka_kokyaku1_nm.Text <> "" Or Me.txtSyuka_kokyaku2_nm.Text <> "" Then
                If Me.txtSyuka_kokyaku2_nm.Text <> "" Then

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku2_nm, 2)
                Else

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku1_nm, 2)
                End If
            Else
                '2014/08/20 -End CUST_1.1.2-

                If Me.txtSyuka_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr3, 2)
                ElseIf Me.txtSyuka_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr1, 2)
                End If
            End If
            Return
        End If
        ' Reached only when the bridge found nothing; the postal box is blanked even if disabled,
        ' so it stays empty unless the fallback conversion below fills it.
        Me.txtSyuka_kokyaku_zip.Text = String.Empty

        '住所から郵便番号を変換
        zipArray = Utility.JISUtility.ConvertJisToZip(Me.txtSyuka_kokyaku_adr1.Text.Trim, _
                                                      Me.txtSyuka_kokyaku_adr2.Text.Trim, _
                                                      Me.txtSyuka_kokyaku_adr3.Text.Trim)
        ' The fallback rewrites postal code and address only when the postal box is enabled and
        ' the result has a non-blank code, and address 3 becomes the concatenation of two trimmed
        ' fields of the row.
        If Me.txtSyuka_kokyaku_zip.Enabled = True Then
            If Byd.Connection.DBHelper.GetString(zipArray.PslNum) <> "" Then
                Me.txtSyuka_kokyaku_zip.Text = zipArray.PslNum
                Me.txtSyuka_kokyaku_adr1.Text = zipArray.AllPfcNme.Trim
                Me.txtSyuka_kokyaku_adr2.Text = zipArray.D20CtyDivWadTwnVlgNme.Trim
                Me.txtSyuka_kokyaku_adr3.Text = zipArray.LclAdrNme.Trim + zipArray.D62AzaChoumeNme.Trim
            End If
        End If


        ' If any of the row's three Kokyaku_adr parts is non-empty they override the address
        ' written above for each enabled box, and an empty part blanks its box; with only
        ' Kokyaku_adr1 "A", address 1 becomes "A" and addresses 2 and 3 become "".
        If Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr1) & Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr2) & Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr3) <> String.Empty Then
            If Me.txtSyuka_kokyaku_adr1.Enabled Then Me.txtSyuka_kokyaku_adr1.Text = Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr1)
            If Me.txtSyuka_kokyaku_adr2.Enabled Then Me.txtSyuka_kokyaku_adr2.Text = Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr2)
            If Me.txtSyuka_kokyaku_adr3.Enabled Then Me.txtSyuka_kokyaku_adr3.Text = Byd.Connection.DBHelper.GetString(zipArray.Kokyaku_adr3)
        End If

        ' A non-blank client name goes untrimmed into name 1 and clears name 2, each only if that
        ' box is enabled.
        If Byd.Connection.DBHelper.GetString(zipArray.LrgLotCliNme).Trim <> String.Empty Then
            If Me.txtSyuka_kokyaku1_nm.Enabled Then Me.txtSyuka_kokyaku1_nm.Text = zipArray.LrgLotCliNme
            If Me.txtSyuka_kokyaku2_nm.Enabled Then Me.txtSyuka_kokyaku2_nm.Text = String.Empty
        End If

        'システム制御マスタ
        sysCntrlDt = Entity.T070SysControl.FindByPrimaryKey()
        ' Same cursor precedence as after a successful bridge lookup, but here applied only when
        ' the system control row exists.
        If Not sysCntrlDt Is Nothing Then


            '2014/08/20 -Start CUST_1.1.2-
            If Me.txtSyuka_kokyaku1_nm.Text <> "" Or Me.txtSyuka_kokyaku2_nm.Text <> "" Then
                If Me.txtSyuka_kokyaku2_nm.Text <> "" Then

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku2_nm, 2)
                Else

                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku1_nm, 2)
                End If
            Else
                '2014/08/20 -End CUST_1.1.2-
                If Me.txtSyuka_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr3, 2)
                ElseIf Me.txtSyuka_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtSyuka_kokyaku_adr1, 2)
                End If
            End If
        End If
    End Sub
#End Region

#Region "公開処理"
    ''' <summary>
    ''' 顧客マスタから情報を設定
    ''' </summary>
    ''' <param name="ProductRow"></param>
    ''' <remarks></remarks>
    Public Sub SetKokyakuData(ByVal ProductRow As Entity.T070CliMst.ProductRow)
        '編集不可判定用
        If Me.txtSyuka_kokyaku_zip.Enabled Then Me.txtSyuka_kokyaku_zip.Text = ProductRow.kokyaku_zip
        ' Each field is copied only when its control is enabled, so after SetControlEnabled(False)
        ' in list mode none of them changes; ship date and zone are never set here.
        If Me.txtSyuka_kokyaku_adr1.Enabled Then Me.txtSyuka_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
        If Me.txtSyuka_kokyaku_adr2.Enabled Then Me.txtSyuka_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
        If Me.txtSyuka_kokyaku_adr3.Enabled Then Me.txtSyuka_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
        If Me.txtSyuka_kokyaku1_nm.Enabled Then Me.txtSyuka_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
        If Me.txtSyuka_kokyaku2_nm.Enabled Then Me.txtSyuka_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
        If Me.cmbSyuka_keisho_kbn.Enabled Then Me.cmbSyuka_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        If Me.txtSyuka_kokyaku_key_cd.Enabled Then Me.txtSyuka_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
        If Me.txtSyuka_kokyaku_tel.Enabled Then Me.txtSyuka_kokyaku_tel.Text = ProductRow.kokyaku_tel

    End Sub

    ''' <summary>
    ''' 電話番号→郵便番号と住所を自動入力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnsyuka_kokyaku_tel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        '=============================================
        '電話番号による郵便番号検索
        '=============================================
        '連絡情報電話番号チェック
        Dim dtxALL_STR_P As TelCodeUtility.IN_REC_TYPE_AXS_STR = New TelCodeUtility.IN_REC_TYPE_AXS_STR
        Dim dtxALL_STR_O As TelCodeUtility.OUT_REC_TYPE_AXS_STR = New TelCodeUtility.OUT_REC_TYPE_AXS_STR
        ' Tel_Eda is passed as the fixed value "0" with the typed phone number.
        dtxALL_STR_P.Telno = Me.txtSyuka_kokyaku_tel.Text
        dtxALL_STR_P.Tel_Eda = "0"
        ' The output record is filled from the input; its postal code, name and first two address
        ' parts go to their enabled boxes even when blank, while address 3 and name 2 are left
        ' alone.
        TelCodeUtility.TELCDCALL(dtxALL_STR_P, dtxALL_STR_O)

        If Me.txtSyuka_kokyaku_zip.Enabled = True Then Me.txtSyuka_kokyaku_zip.Text = dtxALL_STR_O.Post_No
        If Me.txtSyuka_kokyaku1_nm.Enabled = True Then Me.txtSyuka_kokyaku1_nm.Text = dtxALL_STR_O.Name_Kj
        If Me.txtSyuka_kokyaku_adr1.Enabled = True Then Me.txtSyuka_kokyaku_adr1.Text = dtxALL_STR_O.Adrs1_Kj
        If Me.txtSyuka_kokyaku_adr2.Enabled = True Then Me.txtSyuka_kokyaku_adr2.Text = dtxALL_STR_O.Adrs2_Kj
    End Sub
    ''' <summary>
    ''' 依頼者情報の項目を改変計画有効日によってコントロールのEnableを制御。
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub SetView()
        ' The flag brackets the whole body so that the combo's SelectedIndexChanged events raised
        ' by binding return early.
        IsInitialize = True
        Dim t070row As Entity.T070MemberBchShpLnkageDic = New Entity.T070MemberBchShpLnkageDic
        Dim o021row As Entity.T021Office = New Entity.T021Office
        Dim t070dt As DataTable = t070row.GetT070MemberBchShpLnkageDicData '会員営業所リンク情報（WEB用）
        Dim o021dt As DataTable '営業所マスタ
        Dim t070dr As DataRow = Nothing
        Dim lin_shop_nm As String = String.Empty

        o021dt = New DataTable

        ' Only the first link row is used; with no rows nothing changes and syuka_renkei_kbn keeps
        ' its previous value.
        If t070dt.Rows.Count >= 1 Then
            'WEB変換元データマスタデータ無し
            t070dr = t070dt.Rows(0)
            lin_shop_nm = Byd.Connection.DBHelper.GetString(t070dr("lin_shop_nm"))

            '連携区分=2
            '営業所情報（手配集荷しない）または連携区分=1の場合
            If lin_shop_nm = String.Empty Then
                ' A blank lin_shop_nm selects free-entry mode: the office-name box replaces the
                ' combo and the customer button is shown.
                Me.lblSyuka_iraisaki_tensho_cd.Text = "依頼先店所名"
                Me.btnkokyaku.Visible = True
                Me.cmbLin_shop_cop_cd.Visible = False
                Me.txtSyuka_iraisaki_tensho_cd.Visible = True
                '店所名を取得
                o021dt = o021row.GetT021OfficeData(Byd.Connection.DBHelper.GetString(t070dt.Rows(0)("lin_shop_cop_cd")), Byd.Connection.DBHelper.GetString(t070dt.Rows(0)("lin_shop_cd")))
                ' The office name comes from the first matching office row; with none the box
                ' keeps its earlier text.
                If o021dt.Rows.Count > 0 Then
                    Me.txtSyuka_iraisaki_tensho_cd.Text = Byd.Connection.DBHelper.GetString(o021dt.Rows(0)("OBsNme"))
                End If

                ' Enabling the fields together with kbn "2" keeps the parameterless
                ' SetControlEnabled consistent with this branch when it is called later.
                Call SetControlEnabled(True)
                syuka_renkei_kbn = "2" '手配集荷する
                Me.btnAdrToZip.Enabled = True
                Me.btnZipToAdr.Enabled = True
                Me.btnAdrToZip.Visible = True
                Me.btnZipToAdr.Visible = True
            Else
                ' List mode binds the whole link table to the combo, using lin_shop_cd as value
                ' and lin_shop_nm as display text.
                Me.lblSyuka_iraisaki_tensho_cd.Text = "依頼先名称"
                Me.btnkokyaku.Visible = False
                Me.cmbLin_shop_cop_cd.Visible = True
                Me.cmbLin_shop_cop_cd.DataSource = t070dt '手配集荷対象者(店所名)
                Me.cmbLin_shop_cop_cd.ValueMember = "lin_shop_cd"
                Me.cmbLin_shop_cop_cd.DisplayMember = "lin_shop_nm"
                'ch00159 20150324 集荷人依頼先データ初期表示対応 --------------START
                Me.cmbLin_shop_cop_cd.SelectedIndex = -1 '初期選択処理回避
                'ch00159 20150324 集荷人依頼先データ初期表示対応 --------------END
                Me.txtSyuka_iraisaki_tensho_cd.Visible = False

                ' The fields are disabled here, which blocks SetKokyakuData and the phone lookup
                ' from writing them, but the selection handler writes regardless of Enabled.
                Call SetControlEnabled(False)
                syuka_renkei_kbn = "1" '手配集荷しない
                Me.btnAdrToZip.Enabled = False
                Me.btnZipToAdr.Enabled = False
                Me.btnAdrToZip.Visible = False
                Me.btnZipToAdr.Visible = False
            End If
        End If
        ' Cleared so later user selections reach the handler.
        IsInitialize = False
    End Sub

    ''' <summary>
    ''' 配送依頼情報消去チェック
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub ClearView()
        ' Resets only when no office name is shown and the combo has no selection; the field texts
        ' stay, and kbn "0" makes the parameterless SetControlEnabled do nothing.
        If Me.txtSyuka_iraisaki_tensho_cd.Text.Trim = String.Empty And Me.cmbLin_shop_cop_cd.SelectedIndex = -1 Then
            lin_shop_cop_cd = String.Empty
            lin_shop_cd = String.Empty
            syuka_renkei_kbn = "0"
        End If
    End Sub

    ''' <summary>
    ''' コントロールのEnableを制御。
    ''' </summary>
    ''' <param name="isEnabled"></param>
    ''' <remarks></remarks>
    Private Sub SetControlEnabled(ByVal isEnabled As Boolean)

        ' Switches five labels and the same nine inputs marked non-customizable on load; the
        ' conversion buttons are handled by SetView and the ship date, zone and link combo are not
        ' touched.
        Me.lblSyuka_kokyaku_key_cd.Enabled = isEnabled
        Me.lblSyuka_kokyaku_tel.Enabled = isEnabled
        Me.lblSyuka_kokyaku_zip.Enabled = isEnabled
        Me.lblSyuka_kokyaku_adr.Enabled = isEnabled
        Me.lblSyuka_kokyaku_nm.Enabled = isEnabled
        Me.txtSyuka_kokyaku_key_cd.Enabled = isEnabled
        Me.txtSyuka_kokyaku_tel.Enabled = isEnabled
        Me.txtSyuka_kokyaku_zip.Enabled = isEnabled
        Me.txtSyuka_kokyaku_adr1.Enabled = isEnabled
        Me.txtSyuka_kokyaku_adr2.Enabled = isEnabled
        Me.txtSyuka_kokyaku_adr3.Enabled = isEnabled
        Me.txtSyuka_kokyaku1_nm.Enabled = isEnabled
        Me.txtSyuka_kokyaku2_nm.Enabled = isEnabled
        Me.cmbSyuka_keisho_kbn.Enabled = isEnabled
    End Sub

    ''' <summary>
    ''' コントロールのEnableを制御。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetControlEnabled()
        ' Reapplies the mode chosen by SetView; for "0" or any other value the controls keep their
        ' current state.
        If syuka_renkei_kbn = "1" Then
            SetControlEnabled(False)
        ElseIf syuka_renkei_kbn = "2" Then
            SetControlEnabled(True)
        End If
    End Sub

    ''' <summary>
    ''' 集荷先依頼先名選択時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmbSyuka_iraisaki_tensho_cd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLin_shop_cop_cd.SelectedIndexChanged
        ' Returns while SetView binds the combo, so binding neither clears nor fills the fields.
        If Me.IsInitialize Then Return
        Dim cmbControl As Controls.DropDown = Nothing
        Dim linRow As DataRow = Nothing

        ' This handler is attached only to cmbLin_shop_cop_cd, so the sender is that DropDown.
        cmbControl = CType(sender, Controls.DropDown)
        '選択した依頼先名称情報を取得
        If cmbControl.SelectedItem Is Nothing Then
            '集荷先をクリア

            lin_shop_cd = String.Empty
            ' With no selected item every field that a selection fills is blanked, including
            ' disabled ones since these writes don't check Enabled, and the office label is
            ' emptied before returning.
            lin_shop_cop_cd = String.Empty
            '電話番号
            Me.txtSyuka_kokyaku_tel.Text = String.Empty
            '郵便番号
            Me.txtSyuka_kokyaku_zip.Text = String.Empty
            '住所1
            Me.txtSyuka_kokyaku_adr1.Text = String.Empty
            '住所2
            Me.txtSyuka_kokyaku_adr2.Text = String.Empty
            '住所3
            Me.txtSyuka_kokyaku_adr3.Text = String.Empty
            '依頼者名1
            Me.txtSyuka_kokyaku1_nm.Text = String.Empty
            '依頼者名2
            Me.txtSyuka_kokyaku2_nm.Text = String.Empty
            '敬称区分
            Me.cmbSyuka_keisho_kbn.SelectedValue = String.Empty
            Me.lblOfficeName.Text = String.Empty
            Return
        End If
        '基本情報に代入
        If cmbControl.DataSource IsNot Nothing Then
            ' The combo is bound to a DataTable in SetView, so each item is a DataRowView and its
            ' Row carries the saki_* columns copied below.
            linRow = CType(cmbControl.SelectedItem, DataRowView).Row
            If linRow Is Nothing Then Return
            ' Both codes are stored before the office lookup, which reads them back from the
            ' fields.
            lin_shop_cd = Byd.Connection.DBHelper.GetString(linRow("lin_shop_cd"))
            lin_shop_cop_cd = Byd.Connection.DBHelper.GetString(linRow("lin_shop_cop_cd"))
            '電話番号
            Me.txtSyuka_kokyaku_tel.Text = Byd.Connection.DBHelper.GetString(linRow("saki_tel"))
            '郵便番号
            Me.txtSyuka_kokyaku_zip.Text = Byd.Connection.DBHelper.GetString(linRow("saki_zip"))
            '住所1
            Me.txtSyuka_kokyaku_adr1.Text = Byd.Connection.DBHelper.GetString(linRow("saki_adr1"))
            '住所2
            Me.txtSyuka_kokyaku_adr2.Text = Byd.Connection.DBHelper.GetString(linRow("saki_adr2"))
            '住所3
            Me.txtSyuka_kokyaku_adr3.Text = Byd.Connection.DBHelper.GetString(linRow("saki_adr3"))
            '依頼者名1
            Me.txtSyuka_kokyaku1_nm.Text = Byd.Connection.DBHelper.GetString(linRow("saki_nm1"))
            '依頼者名2
            Me.txtSyuka_kokyaku2_nm.Text = Byd.Connection.DBHelper.GetString(linRow("saki_nm2"))
            '敬称区分
            Me.cmbSyuka_keisho_kbn.SelectedValue = Byd.Connection.DBHelper.GetString(linRow("saki_keisho_kbn"))
            Dim o021dt As DataTable
            Dim o021row As Entity.T021Office = New Entity.T021Office
            ' The label shows the code in brackets before the office name, so code "012" with
            ' office name "X" gives "[012] X"; without a matching office row the code alone is
            ' shown.
            o021dt = o021row.GetT021OfficeData(Me.lin_shop_cop_cd, Me.lin_shop_cd)
            If o021dt.Rows.Count > 0 Then
                Me.lblOfficeName.Text = "[" & Me.lin_shop_cd & "] " & Byd.Connection.DBHelper.GetString(o021dt.Rows(0)("OBsNme"))
            Else
                Me.lblOfficeName.Text = Me.lin_shop_cd
            End If
            o021row = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the date dialog modally; only an OK result writes its date into the ship date box, and
    ''' Using disposes the dialog in both cases.
    ''' </summary>
    Private Sub btnSyuka_ymd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyuka_ymd.Click
        Using dlg As New SubDateForm
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.txtSyuka_ymd.Value = dlg.SelectDate
            End If
        End Using
    End Sub

#End Region

#Region "公開処理"
    ''' <summary>
    '''初期データセット
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Sub SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        '依頼者名1
        If argData.Head.syuka_kokyaku1_nm IsNot Nothing Then
            ' Each value is copied only when it is not Nothing, so a missing value keeps the
            ' control's current text while an empty string clears it; unlike SetKokyakuData there
            ' is no Enabled check, so disabled boxes are overwritten too.
            Me.txtSyuka_kokyaku1_nm.Text = argData.Head.syuka_kokyaku1_nm
        End If

        '依頼者名2
        If argData.Head.syuka_kokyaku2_nm IsNot Nothing Then
            Me.txtSyuka_kokyaku2_nm.Text = argData.Head.syuka_kokyaku2_nm
        End If

        '住所１
        If argData.Head.syuka_kokyaku_adr1 IsNot Nothing Then
            Me.txtSyuka_kokyaku_adr1.Text = argData.Head.syuka_kokyaku_adr1
        End If

        '住所２
        If argData.Head.syuka_kokyaku_adr2 IsNot Nothing Then
            Me.txtSyuka_kokyaku_adr2.Text = argData.Head.syuka_kokyaku_adr2
        End If

        '住所３
        If argData.Head.syuka_kokyaku_adr3 IsNot Nothing Then
            Me.txtSyuka_kokyaku_adr3.Text = argData.Head.syuka_kokyaku_adr3
        End If

        '依頼主電話番号
        If argData.Head.syuka_kokyaku_tel IsNot Nothing Then
            Me.txtSyuka_kokyaku_tel.Text = argData.Head.syuka_kokyaku_tel
        End If

        '郵便番号
        If argData.Head.syuka_kokyaku_zip IsNot Nothing Then
            Me.txtSyuka_kokyaku_zip.Text = argData.Head.syuka_kokyaku_zip
        End If

        'お客様コード
        If argData.Head.syuka_kokyaku_key_cd IsNot Nothing Then
            ' The customer code is copied like the other text fields; the honorific, link combo
            ' and ship date are not set by this method.
            Me.txtSyuka_kokyaku_key_cd.Text = argData.Head.syuka_kokyaku_key_cd
        End If

        '区分
        If argData.Head.syuka_zon_kbn IsNot Nothing Then
            ' The zone is chosen by SelectedValue, so the value is matched against the combo's
            ' bound values rather than its display text.
            Me.cmbSyuka_zon_kbn.SelectedValue = argData.Head.syuka_zon_kbn
        End If
    End Sub
#End Region

End Class
