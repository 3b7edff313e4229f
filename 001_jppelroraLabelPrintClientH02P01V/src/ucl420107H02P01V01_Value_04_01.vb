' Implements a user control for entering a delivery destination: customer code, phone, zip, three
' address lines, two names, a title, mail, a kyokudome checkbox and a kyokudome office. The Load
' handler registers the input controls in m_hsControl and m_Controls. Zip-to-address,
' address-to-zip, address-search and history buttons fill only the enabled text boxes, and the
' first two then move the cursor to the last filled name or address box. Ticking or clearing the
' kyokudome box, or searching for an office, feeds a postal code to updateShiwakeInformation. That
' method hands the resulting sorting code to OwnerService, so the owner must be assigned before
' those paths run.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection.DBHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01.TelCodeUtility

Public Class ucl420107H02P01V01_Value_04_01

    ''' <summary>
    ''' Zip and address of the office last stored by SetkyokudomeData. ClearkyokudomeData and
    ''' unticking the kyokudome box clear them. While the box is ticked, CheckKyokudome uses the zip
    ''' as its search condition.
    ''' </summary>
    Public todoke_kyokudome_zip As String
    Public todoke_kyokudome_adr As String

    ' ## ADD-ST ## 20210130 210601416 【機能】国際郵便のサイズチェックアラート機能 ---------------------------------
    ''' <summary>
    ''' ポップアップフォーム呼び出し元(API)
    ''' </summary>
    ''' <remarks></remarks>
    Private _OwnerService As ServiceBase = Nothing
    ''' <summary>
    ''' Stays Nothing after construction until the caller assigns it; updateShiwakeInformation calls
    ''' setTodokeJisCd on it without a check.
    ''' </summary>
    Friend Property OwnerService() As ServiceBase
        Get
            Return _OwnerService
        End Get
        Set(ByVal value As ServiceBase)
            _OwnerService = value
        End Set
    End Property

    ' ## ADD-ED ## 20210130 210601416 【機能】国際郵便のサイズチェックアラート機能 ---------------------------------

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        OwnerService = Nothing

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Private Sub otodoke_Load( _
                               ByVal sender As System.Object, _
                               ByVal e As System.EventArgs _
                               ) Handles MyBase.Load
        ' The designer also raises Load, so the item loading and control registration run only at
        ' run time.
        If Me.DesignMode = False Then
            Me.cmbTodoke_keisho_kbn.SetItems(True)
            ' Index 1 is chosen only when at least two items exist, so a list with zero or one
            ' item keeps its default selection instead of raising an out-of-range error.
            If Me.cmbTodoke_keisho_kbn.Items.Count > 1 Then
                Me.cmbTodoke_keisho_kbn.SelectedIndex = 1
            End If

            ' Maps each data field key to the controls that belong to it. A zip entry includes
            ' both lookup buttons, and btnTodoke_kokyaku_adr appears under all three address keys.
            m_hsControl = New Hashtable

            Dim List_normal As New List(Of Control)

            ' お届け先領域
            m_hsControl("todoke_kokyaku_key_cd") = New List(Of Control) From {Me.txtTodoke_kokyaku_key_cd}
            List_normal = New List(Of Control)
            List_normal.Add(Me.txtTodoke_kokyaku_tel)
            m_hsControl("todoke_kokyaku_tel") = List_normal
            List_normal = New List(Of Control)
            List_normal.Add(Me.txtTodoke_kokyaku_zip)
            List_normal.Add(Me.btnZipToAdr)
            List_normal.Add(Me.btnAdrToZip)
            m_hsControl("todoke_kokyaku_zip") = List_normal
            m_hsControl("todoke_kokyaku_adr1") = New List(Of Control) From {Me.txtTodoke_kokyaku_adr1, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku_adr2") = New List(Of Control) From {Me.txtTodoke_kokyaku_adr2, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku_adr3") = New List(Of Control) From {Me.txtTodoke_kokyaku_adr3, Me.btnTodoke_kokyaku_adr}
            m_hsControl("todoke_kokyaku1_nm") = New List(Of Control) From {Me.txtTodoke_kokyaku1_nm}
            m_hsControl("todoke_kokyaku2_nm") = New List(Of Control) From {Me.txtTodoke_kokyaku2_nm}
            m_hsControl("todoke_keisho_kbn") = New List(Of Control) From {Me.cmbTodoke_keisho_kbn}
            m_hsControl("todoke_mail1_adr") = New List(Of Control) From {Me.txtTodoke_mail1_adr}
            m_hsControl("todoke_kyokudome_kbn") = New List(Of Control) From {Me.chkTodoke_kyokudome_kbn}
            '応急処置（過去データを表示するために必要）
            List_normal = New List(Of Control)
            List_normal.Add(Me.txtTodoke_kyokudome_zip)
            List_normal.Add(Me.btnSearch)
            m_hsControl("todoke_kyokudome_zip") = List_normal

            ' Flat list of the input controls, one per field; the buttons registered in
            ' m_hsControl are left out here.
            m_Controls.Add(Me.txtTodoke_kokyaku_key_cd)
            m_Controls.Add(Me.txtTodoke_kokyaku_tel)
            m_Controls.Add(Me.txtTodoke_kokyaku_zip)
            m_Controls.Add(Me.txtTodoke_kokyaku_adr1)
            m_Controls.Add(Me.txtTodoke_kokyaku_adr2)
            m_Controls.Add(Me.txtTodoke_kokyaku_adr3)
            m_Controls.Add(Me.txtTodoke_kokyaku1_nm)
            m_Controls.Add(Me.txtTodoke_kokyaku2_nm)
            m_Controls.Add(Me.cmbTodoke_keisho_kbn)
            m_Controls.Add(Me.txtTodoke_mail1_adr)
            m_Controls.Add(Me.chkTodoke_kyokudome_kbn)
            m_Controls.Add(Me.txtTodoke_kyokudome_zip)

        End If
    End Sub

    ''' <summary>
    ''' Copies a customer master row into the form, skipping every disabled control so locked fields
    ''' keep their values.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As Z01I01V01.Entity.T070CliMst.ProductRow)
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
        ' The title is applied only when GetString gives non-empty text, so a blank title in the
        ' row keeps the current selection.
        If Me.cmbTodoke_keisho_kbn.Enabled And GetString(ProductRow.keisho_kbn) <> "" Then
            Me.cmbTodoke_keisho_kbn.SelectedValue = ProductRow.keisho_kbn
        End If
        If Me.txtTodoke_mail1_adr.Enabled Then
            Me.txtTodoke_mail1_adr.Text = ProductRow.mail1_adr
        End If

        '応急処置（過去データを表示するために必要）
        If Me.chkTodoke_kyokudome_kbn.Enabled Then
            ' Only the text "1" ticks the box; any other value clears it. A change in Checked
            ' raises CheckedChanged, which reruns CheckKyokudome and the sorting lookup.
            If ProductRow.kyokudome_kbn = "1" Then
                Me.chkTodoke_kyokudome_kbn.Checked = True
            Else
                Me.chkTodoke_kyokudome_kbn.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' 郵便番号⇒住所、事業所名取得処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnZipToAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZipToAdr.Click

        Dim _T070SysControlRow As DataRow
        ' Strips "-" and "_" from the zip value, so "123-4567" becomes "1234567" before the
        ' lookup.
        Dim strSubsituteZip As String = Me.txtTodoke_kokyaku_zip.Value.ToString.Replace("-", "").Replace("_", "")

        Dim mBaseRow As New Entity.T021PostalCodeList.PostalRow()

        ' An empty zip shows an error message and returns focus to the zip box without any lookup.
        If strSubsituteZip = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("I0742010206", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtTodoke_kokyaku_zip.Focus()
            Exit Sub
        End If


        '既に住所が有効である為、郵便番号ボタンでは取得先IDを取得する処理は行わない方向になった為
        mBaseRow = JISUtility.ConvertZipToJis(strSubsituteZip)
        ' A result with a blank AllPfcNme counts as not found, and the method leaves every field
        ' unchanged.
        If GetString(mBaseRow.AllPfcNme).Trim() = String.Empty Then
            Return
        End If

        '       キー郵便番号から住所の取得
        Dim WENG As Entity.T021PostalCodeList.PostalRow = mBaseRow

        ' The zip box is overwritten with the PslNum of the lookup result only when that value is
        ' not empty.
        If WENG.PslNum <> String.Empty Then
            Me.txtTodoke_kokyaku_zip.Text = WENG.PslNum
        End If
        ServiceBase.SetAddressDataForce(WENG, txtTodoke_kokyaku_adr1, txtTodoke_kokyaku_adr2, txtTodoke_kokyaku_adr3, txtTodoke_kokyaku1_nm, txtTodoke_kokyaku2_nm)

        _T070SysControlRow = Entity.T070SysControl.FindByPrimaryKey()

        ' When no row comes back, the method ends without moving the cursor.
        If _T070SysControlRow Is Nothing Then
            Exit Sub
        End If

        ' Sets the cursor on the last filled box, checking name 2, then name 1, then address 3 and
        ' address 2, and falling back to address 1.
        If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
            If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
            Else
                ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
            End If
            Exit Sub
        Else
            If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
            Else
                If Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                End If
            End If
            Exit Sub
        End If

    End Sub

    Private Sub btnAdrToZip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrToZip.Click

        Dim _T070SysControlRow As DataRow
        Dim newAdr12 As String
        ' newAdr12 is built here and not read again in this method.
        newAdr12 = Me.txtTodoke_kokyaku_adr1.Text.Trim() + Me.txtTodoke_kokyaku_adr2.Text.Trim() + Me.txtTodoke_kokyaku_adr3.Text.Trim()

        Dim mBaseRow As New Entity.T021PostalCodeList.PostalRow()

        '住所マッチ１：キー住所より住所検索・次口郵便番号取得
        Dim _zip As String = String.Empty
        ' First lookup: phone plus the three trimmed address lines. A non-blank _zip after the
        ' call sets the zip box, places the cursor and ends the method before the fallback below.
        SearchJisBridge.ShrJIS_GetZip(Me.txtTodoke_kokyaku_tel.Text.Trim(), Me.txtTodoke_kokyaku_adr1.Text.Trim(), Me.txtTodoke_kokyaku_adr2.Text.Trim(), Me.txtTodoke_kokyaku_adr3.Text.Trim(), _zip)
        If _zip.Trim() <> String.Empty Then

            Me.txtTodoke_kokyaku_zip.Text = _zip

            If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
                End If
                Exit Sub
            Else
                If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
                Else
                    If Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                        ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                    Else
                        ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                    End If
                End If
                Exit Sub
            End If

        Else
            ' With no match, the zip box is cleared before the fallback, so it stays empty when
            ' the fallback also finds nothing.
            Me.txtTodoke_kokyaku_zip.Text = String.Empty
        End If

        '住所から郵便番号の取得
        mBaseRow = JISUtility.ConvertJisToZip(Me.txtTodoke_kokyaku_adr1.Text.Trim, Me.txtTodoke_kokyaku_adr2.Text.Trim, Me.txtTodoke_kokyaku_adr3.Text.Trim)
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            If Not GetString(mBaseRow.PslNum) = "" Then
                Me.txtTodoke_kokyaku_zip.Text = mBaseRow.PslNum
                Me.txtTodoke_kokyaku_adr1.Text = mBaseRow.AllPfcNme.Trim
                Me.txtTodoke_kokyaku_adr2.Text = mBaseRow.D20CtyDivWadTwnVlgNme.Trim
                Me.txtTodoke_kokyaku_adr3.Text = mBaseRow.LclAdrNme.Trim & mBaseRow.D62AzaChoumeNme.Trim
            End If
        End If

        Dim isAdrNotNull As Boolean = False
        ' If any of Kokyaku_adr1 to Kokyaku_adr3 is non-empty, all three enabled address boxes are
        ' overwritten with those values, blanks included. This takes precedence over the values
        ' written just above.
        If GetString(mBaseRow.Kokyaku_adr1) & GetString(mBaseRow.Kokyaku_adr2) & GetString(mBaseRow.Kokyaku_adr3) <> String.Empty Then
            isAdrNotNull = True
        End If

        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            If isAdrNotNull Then
                Me.txtTodoke_kokyaku_adr1.Text = GetString(mBaseRow.Kokyaku_adr1)
            End If
        End If

        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            If isAdrNotNull Then
                Me.txtTodoke_kokyaku_adr2.Text = GetString(mBaseRow.Kokyaku_adr2)
            End If
        End If

        If Me.txtTodoke_kokyaku_adr3.Enabled Then
            If isAdrNotNull Then
                Me.txtTodoke_kokyaku_adr3.Text = GetString(mBaseRow.Kokyaku_adr3)
            End If
        End If

        ' A non-blank LrgLotCliNme becomes name 1 and clears name 2, so a leftover second name is
        ' not kept with it.
        If GetString(mBaseRow.LrgLotCliNme).Trim <> String.Empty Then
            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = mBaseRow.LrgLotCliNme
            End If
            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = String.Empty
            End If
        End If

        _T070SysControlRow = Entity.T070SysControl.FindByPrimaryKey()

        If _T070SysControlRow Is Nothing Then
            Exit Sub
        End If

        If Me.txtTodoke_kokyaku1_nm.Text <> "" Or Me.txtTodoke_kokyaku2_nm.Text <> "" Then
            If Me.txtTodoke_kokyaku2_nm.Text <> "" Then
                ServiceBase.SetCursor(Me.txtTodoke_kokyaku2_nm, 2)
            Else

                ServiceBase.SetCursor(Me.txtTodoke_kokyaku1_nm, 2)
            End If
            Exit Sub
        Else
            If Me.txtTodoke_kokyaku_adr3.Text <> "" Then
                ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr3, 2)
            Else
                If Me.txtTodoke_kokyaku_adr2.Text <> "" Then
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr2, 2)
                Else
                    ServiceBase.SetCursor(Me.txtTodoke_kokyaku_adr1, 2)
                End If
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the address search dialog with the current phone and address lines. Results are
    ''' applied only when the dialog returns OK.
    ''' </summary>
    Private Sub btnTodoke_kokyaku_adr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTodoke_kokyaku_adr.Click
        Dim mBaseRow As New Entity.T021PostalCodeList.PostalRow()
        Dim Form As New SubJyusyoForm(SubJyusyoForm.SEARCH_TYPE.one, Me.txtTodoke_kokyaku_tel.Text, Me.txtTodoke_kokyaku_adr1.Text, Me.txtTodoke_kokyaku_adr2.Text, Me.txtTodoke_kokyaku_adr3.Text)

        If Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' データ設定
            '　検索結果データの取得
            mBaseRow = Form.JISData

            '　データが有る場合は住所を設定
            If mBaseRow.AllPfcNme & mBaseRow.D20CtyDivWadTwnVlgNme & mBaseRow.LclAdrNme & mBaseRow.D62AzaChoumeNme <> String.Empty Then
                If Me.txtTodoke_kokyaku_zip.Enabled Then
                    Me.txtTodoke_kokyaku_zip.Text = mBaseRow.PslNum
                End If
                If Me.txtTodoke_kokyaku_adr1.Enabled Then
                    Me.txtTodoke_kokyaku_adr1.Text = mBaseRow.AllPfcNme & mBaseRow.D20CtyDivWadTwnVlgNme
                End If
                If Me.txtTodoke_kokyaku_adr2.Enabled Then
                    Me.txtTodoke_kokyaku_adr2.Text = mBaseRow.LclAdrNme
                End If
                If Me.txtTodoke_kokyaku_adr3.Enabled Then
                    Me.txtTodoke_kokyaku_adr3.Text = mBaseRow.D62AzaChoumeNme
                End If
            End If

            If GetString(mBaseRow.LrgLotCliNme).Trim <> String.Empty Then
                If Me.txtTodoke_kokyaku1_nm.Enabled Then
                    Me.txtTodoke_kokyaku1_nm.Text = mBaseRow.LrgLotCliNme
                End If
                If Me.txtTodoke_kokyaku2_nm.Enabled Then
                    Me.txtTodoke_kokyaku2_nm.Text = String.Empty
                End If
            End If
        End If
    End Sub

    Private Sub btnTodoke_kokyaku_tel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Param As IN_REC_TYPE_AXS_STR = New IN_REC_TYPE_AXS_STR()
        Dim ret As OUT_REC_TYPE_AXS_STR = New OUT_REC_TYPE_AXS_STR()

        Param.Telno = Me.txtTodoke_kokyaku_tel.Text
        Param.Tel_Eda = "0"

        TelCodeUtility.TELCDCALL(Param, ret)
        If Me.txtTodoke_kokyaku_zip.Enabled Then
            Me.txtTodoke_kokyaku_zip.Text = ret.Post_No
        End If
        If Me.txtTodoke_kokyaku1_nm.Enabled Then
            Me.txtTodoke_kokyaku1_nm.Text = ret.Name_Kj
        End If
        If Me.txtTodoke_kokyaku_adr1.Enabled Then
            Me.txtTodoke_kokyaku_adr1.Text = ret.Adrs1_Kj
        End If
        If Me.txtTodoke_kokyaku_adr2.Enabled Then
            Me.txtTodoke_kokyaku_adr2.Text = ret.Adrs2_Kj
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Reads code_nm from the first row of the code list under the key shown and passes it to
        ' Process.Start. An empty list does nothing.
        Dim _Urls As DataTable = Entity.T070CodMst.GetCodeList("郵便局名URL")
        If _Urls.Rows.Count > 0 Then
            Dim Url As String = GetString(_Urls.Rows(0)("code_nm"))
            Process.Start(Url)
        End If

    End Sub

    ''' <summary>
    ''' Clears every input only when isEnabled is False; passing True leaves the values untouched.
    ''' SelectedIndex -1 leaves the title with no selection.
    ''' </summary>
    Public Sub SetControlsValue(ByVal isEnabled As Boolean)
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
            Me.chkTodoke_kyokudome_kbn.Checked = False
            Me.txtTodoke_kyokudome_zip.Text = String.Empty
        End If
    End Sub

    Public Sub SetkyokudomeData(ByVal OfficeRow As Entity.T021Office.OfficeRow)
        ' Stores the office's OBsPslNum and OBsAdr for later use as the sorting lookup condition.
        todoke_kyokudome_zip = OfficeRow.OBsPslNum
        todoke_kyokudome_adr = OfficeRow.OBsAdr
    End Sub

    Public Sub ClearkyokudomeData()
        todoke_kyokudome_zip = ""
        todoke_kyokudome_adr = ""
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchKyokudomeShitenData(True)
        '02.仕分け情報の取得(郵便番号)
        '仕分け情報を取得し、基本データの次回データに設定する処理
        updateShiwakeInformation(Me.todoke_kyokudome_zip)
    End Sub

    ''' <summary>
    ''' Opens the office dialog with the typed text and the stored zip and address in officeRow, and
    ''' reads officeRow after the dialog closes. On OK, the name goes to the text box and the
    ''' address to the label in parentheses. Otherwise both are cleared. Returns True only on OK.
    ''' </summary>
    Friend Function SearchKyokudomeShitenData(ByVal search As Boolean) As Boolean
        Dim ret As Boolean = False

        Dim officeRow As New Entity.T021Office.OfficeRow
        officeRow.OBsNme = Me.txtTodoke_kyokudome_zip.Text
        officeRow.OBsAdr = Me.todoke_kyokudome_adr
        officeRow.OBsPslNum = Me.todoke_kyokudome_zip
        Dim result As DialogResult = SubYubingyoForm.ShowSearchDialog(Me.txtTodoke_kyokudome_zip.Text.Trim, search, officeRow)
        If result = Windows.Forms.DialogResult.OK Then
            ret = True
            Me.txtTodoke_kyokudome_zip.Text = officeRow.OBsNme
            Me.lblTodoke_kyokudome.Text = String.Format("({0})", officeRow.OBsAdr)
        Else
            Me.txtTodoke_kyokudome_zip.Text = String.Empty
            Me.lblTodoke_kyokudome.Text = String.Empty
        End If

        ' Runs on both outcomes, so the stored zip and address always take the values officeRow
        ' holds after the dialog.
        Me.SetkyokudomeData(officeRow)
        Return ret
    End Function

    Friend Sub updateShiwakeInformation(ByVal postalcode As String)
        ' A Nothing code is turned into an empty string before it is passed on.
        If String.IsNullOrEmpty(postalcode) Then
            postalcode = String.Empty
        End If
        Dim dvsBundleSlipName As String = String.Empty
        Dim strcode As String = String.Empty
        Dim dvsBundleCode As String = String.Empty
        Dim shiwakejis As String = String.Empty

        '基本データ等、各項目から仕分け情報を条件検索
        ServiceBase.selectShiwakeInformation(postalcode, strcode, dvsBundleCode, dvsBundleSlipName, shiwakejis)
        ' Raises an error if OwnerService was never assigned.
        OwnerService.setTodokeJisCd(shiwakejis)
    End Sub

    ''' <summary>
    ''' Fills the enabled controls from the row picked in the history dialog. The kyokudome box gets
    ''' the branch name only as text: the stored zip and address are not changed here.
    ''' </summary>
    Private Sub btnRireki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRireki.Click
        Dim frm As New SubTodokesakiForm
        Dim rowHead As New Entity.T070DpcPlnTrxHer.HeadRow
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rowHead = frm.RirekiData

            If Me.txtTodoke_kokyaku_key_cd.Enabled Then
                Me.txtTodoke_kokyaku_key_cd.Text = rowHead.todoke_kokyaku_key_cd
            End If
            If Me.txtTodoke_kokyaku_tel.Enabled Then
                Me.txtTodoke_kokyaku_tel.Text = rowHead.todoke_kokyaku_tel
            End If
            If Me.txtTodoke_kokyaku_zip.Enabled Then
                Me.txtTodoke_kokyaku_zip.Text = rowHead.todoke_kokyaku_zip
            End If
            If Me.txtTodoke_kokyaku_adr1.Enabled Then
                Me.txtTodoke_kokyaku_adr1.Text = rowHead.todoke_kokyaku_adr1
            End If
            If Me.txtTodoke_kokyaku_adr2.Enabled Then
                Me.txtTodoke_kokyaku_adr2.Text = rowHead.todoke_kokyaku_adr2
            End If
            If Me.txtTodoke_kokyaku_adr3.Enabled Then
                Me.txtTodoke_kokyaku_adr3.Text = rowHead.todoke_kokyaku_adr3
            End If
            If Me.txtTodoke_kokyaku1_nm.Enabled Then
                Me.txtTodoke_kokyaku1_nm.Text = rowHead.todoke_kokyaku1_nm
            End If
            If Me.txtTodoke_kokyaku2_nm.Enabled Then
                Me.txtTodoke_kokyaku2_nm.Text = rowHead.todoke_kokyaku2_nm
            End If
            If Me.cmbTodoke_keisho_kbn.Enabled Then
                ' Unlike SetKokyakuData, the title is applied even when the stored value is blank.
                Me.cmbTodoke_keisho_kbn.SelectedValue = rowHead.todoke_keisho_kbn
            End If
            If Me.txtTodoke_mail1_adr.Enabled Then
                Me.txtTodoke_mail1_adr.Text = rowHead.todoke_mail1_adr
            End If
            If Me.chkTodoke_kyokudome_kbn.Enabled Then
                If rowHead.todoke_kyokudome_kbn = "1" Then
                    Me.chkTodoke_kyokudome_kbn.Checked = True
                Else
                    Me.chkTodoke_kyokudome_kbn.Checked = False
                End If
            End If
            If Me.txtTodoke_kyokudome_zip.Enabled Then
                Me.txtTodoke_kyokudome_zip.Text = rowHead.todoke_kyokudome_shiten_nm
            End If
        End If
    End Sub

    Private Sub chkTodoke_kyokudome_kbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTodoke_kyokudome_kbn.CheckedChanged
        CheckKyokudome()
    End Sub

    ''' <summary>
    ''' Ticked: enables the kyokudome inputs and uses the stored office zip. Cleared: disables them,
    ''' clears the stored office data and the displayed text, and uses the delivery zip with hyphens
    ''' removed. Both paths end in the sorting lookup.
    ''' </summary>
    Public Sub CheckKyokudome()
        '検索用文字列
        Dim cond As String = String.Empty

        If Me.chkTodoke_kyokudome_kbn.Checked Then
            Me.txtTodoke_kyokudome_zip.Enabled = True
            Me.lblTodoke_kyokudome_zip.Enabled = True
            Me.btnSearch.Enabled = True
            Me.LinkLabel1.Enabled = True
            Me.lblTodoke_kyokudome.Enabled = True

            cond = Me.todoke_kyokudome_zip
        Else
            Me.txtTodoke_kyokudome_zip.Enabled = False
            Me.lblTodoke_kyokudome_zip.Enabled = False
            Me.btnSearch.Enabled = False
            Me.LinkLabel1.Enabled = False
            Me.lblTodoke_kyokudome.Enabled = False

            Me.ClearkyokudomeData()
            Me.txtTodoke_kyokudome_zip.Text = String.Empty
            Me.lblTodoke_kyokudome.Text = String.Empty

            ' For example, a delivery zip of "123-4567" gives the condition "1234567". Underscores
            ' are kept here, unlike in btnZipToAdr_Click.
            cond = txtTodoke_kokyaku_zip.Value.ToString().Replace("-", String.Empty)
        End If

        updateShiwakeInformation(cond)
    End Sub
    ''' <summary>
    ''' Loads saved header data, writing only the fields that are not Nothing and ignoring whether
    ''' controls are enabled. Returns True if at least one field was set, so a header with every
    ''' field Nothing gives False and leaves the form unchanged.
    ''' </summary>
    Public Function SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        Dim result As Boolean = False
        'データ設定
        'お届け先名1
        If argData.Head.todoke_kokyaku1_nm IsNot Nothing Then
            Me.txtTodoke_kokyaku1_nm.Text = argData.Head.todoke_kokyaku1_nm
            result = True
        End If
        'お届け先名2
        If argData.Head.todoke_kokyaku2_nm IsNot Nothing Then
            Me.txtTodoke_kokyaku2_nm.Text = argData.Head.todoke_kokyaku2_nm
            result = True
        End If
        '敬称区分
        If argData.Head.todoke_keisho_kbn IsNot Nothing Then
            ' A blank or whitespace-only title selects the value "0".
            If argData.Head.todoke_keisho_kbn.Trim() = "" Then
                cmbTodoke_keisho_kbn.SelectedValue = "0"
            Else
                cmbTodoke_keisho_kbn.SelectedValue = argData.Head.todoke_keisho_kbn
            End If

            result = True
        End If
        'お届け先住所1
        If argData.Head.todoke_kokyaku_adr1 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr1.Text = argData.Head.todoke_kokyaku_adr1
            result = True
        End If
        'お届け先住所2
        If argData.Head.todoke_kokyaku_adr2 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr2.Text = argData.Head.todoke_kokyaku_adr2
            result = True
        End If
        'お届け先住所3
        If argData.Head.todoke_kokyaku_adr3 IsNot Nothing Then
            Me.txtTodoke_kokyaku_adr3.Text = argData.Head.todoke_kokyaku_adr3
            result = True
        End If
        'お届け先電話番号
        If argData.Head.todoke_kokyaku_tel IsNot Nothing Then
            Me.txtTodoke_kokyaku_tel.Text = argData.Head.todoke_kokyaku_tel
            result = True
        End If
        'お届け先郵便番号
        If argData.Head.todoke_kokyaku_zip IsNot Nothing Then
            Me.txtTodoke_kokyaku_zip.Text = argData.Head.todoke_kokyaku_zip
            result = True
        End If
        'お届け先メールアドレス
        If argData.Head.todoke_mail1_adr IsNot Nothing Then
            Me.txtTodoke_mail1_adr.Text = argData.Head.todoke_mail1_adr
            result = True
        End If
        'お届け先コード
        If argData.Head.todoke_kokyaku_key_cd IsNot Nothing Then
            Me.txtTodoke_kokyaku_key_cd.Text = argData.Head.todoke_kokyaku_key_cd
            result = True
        End If
        '局留め区分
        If argData.Head.todoke_kyokudome_kbn IsNot Nothing Then
            ' Setting Checked to a new value raises CheckedChanged, so loading can start the
            ' sorting lookup through CheckKyokudome, which needs OwnerService already assigned.
            If argData.Head.todoke_kyokudome_kbn = "1" Then
                Me.chkTodoke_kyokudome_kbn.Checked = True
            Else
                Me.chkTodoke_kyokudome_kbn.Checked = False
            End If
            result = True
        End If

        Return result
    End Function
End Class
