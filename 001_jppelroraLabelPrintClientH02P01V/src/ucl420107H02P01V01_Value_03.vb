' Computes and shows the cash-on-delivery breakdown for a label print form. From the entered
' collection amount it derives the consumption tax, the taxable amount, a stamp duty looked up by
' that taxable amount, the remittance amount and a remittance fee. SetView must run first: it
' stores the shipment data, records its original daibiki_sbt, fills in the remittance account
' fields and decides whether the fee area is shown. After that, each LostFocus on the two amount
' boxes runs Calcluate, which recomputes tax only when the amount changed and then re-enters
' SetView. ClearView resets the stored amounts and labels.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class ucl420107H02P01V01_Value_03

    ' 出荷の代引金額保持メンバー（2010/07）
    Public deDaibiki_shinadai_kingaku As Decimal

    ' 代引の税抜料金（商品代金）（2016/05/31）
    Public daibiki_shinakazei_kingaku As Decimal
    ''' <summary>
    ''' Stamp duty, taken from the CONSTANT01 column of the row that
    ''' T070SigStgMst.GetShinainshizei_kingaku returns for the taxable amount; it is 0 when no row
    ''' is returned.
    ''' </summary>
    Public daibiki_shinainshizei_kingaku As Decimal
    ''' <summary>
    ''' Collection amount minus stamp duty; the remittance fee is looked up only when this is above
    ''' 0.
    ''' </summary>
    Public daibiki_shinasokin_kingaku As Decimal
    ''' <summary>
    ''' Remittance fee; it is 0 when the remittance amount is 0 or less, or when no fee row is
    ''' found.
    ''' </summary>
    Public daibiki_shinasokin_amn As Decimal
    ''' <summary>
    ''' Copies of the header's remittance category, subscriber name and joined account numbers, made
    ''' by SetView and cleared there whenever the tax box ends up disabled.
    ''' </summary>
    Public gdaibiki_sokin_kbn As String
    Public gkanyusya_nm As String
    Public gfurikae_account As String
    Public gsogo_account As String

    ''' <summary>
    ''' Print label configuration rows, loaded on the first reissue check and reused by every later
    ''' SetView call.
    ''' </summary>
    Private m_PrtLblCnfMstData As DataTable = Nothing

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skipped at design time, so the control mapping and handlers are set up only when the
        ' form runs.
        If Not Me.DesignMode Then

            ' Maps each input key to the controls that show it; both amount boxes are also added
            ' to m_Controls.
            Me.m_hsControl = New Hashtable

            '入力項目マッピング
            Me.m_hsControl("daibiki_shinadai_kingaku") = New List(Of Control) From {Me.txtDaibiki_shinadai_kingaku}
            Me.m_hsControl("daibiki_shinashohizei_kingaku") = New List(Of Control) From {Me.txtDaibiki_shinashohizei_kingaku}
            Me.m_Controls.Add(Me.txtDaibiki_shinadai_kingaku)
            Me.m_Controls.Add(Me.txtDaibiki_shinashohizei_kingaku)

            ' Leaving either box triggers a full recalculation, so a hand-edited tax is carried
            ' into the taxable and remittance figures.
            AddHandler Me.txtDaibiki_shinadai_kingaku.LostFocus, AddressOf Kingaku_LostFocus
            AddHandler Me.txtDaibiki_shinashohizei_kingaku.LostFocus, AddressOf Kingaku_LostFocus

        End If

    End Sub

    ''' <summary>
    ''' 「代引金額」または「代引消費税金額」から、
    ''' 課税金額、代引内消費税、代引案内送金金額、代引案内送金手配金額を計算する（2010/07）
    ''' </summary>
    Private Sub Kingaku_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Calcluate()
    End Sub

    ''' <summary>
    ''' Does nothing unless the linkage list has a row; with none, the boxes stay as typed and no
    ''' derived value changes.
    ''' </summary>
    Private Sub Calcluate()
        Dim detblPodStg As DataTable = T070PodStg.GetPodStgList()

        If detblPodStg.Rows.Count > 0 Then
            Dim de As Decimal
            Dim daibiki_shinashohizei_kingaku As Decimal
            Dim drv As DataRow = Nothing
            ' Only the first linkage row supplies the tax rate category and the tax calculation
            ' category.
            drv = detblPodStg.Rows(0)   ' 代引き連携マスタは常に1つ

            Dim ShinaTaxMst As New EntT070SigStgMst

            Dim deTaxRateKbn As String = DBHelper.GetString(drv("tax_rate_kbn")).Trim
            Dim deTaxCalcKbn As String = DBHelper.GetString(drv("tax_calc_kbn"))
            Dim blTaxRateKbn As DataTable = T070CodMst.GetCodeListSort("消費税率区分")
            ' An empty tax rate category falls back to the first code of the sorted list; if that
            ' list is empty too, no rate matches below and the tax stays as typed.
            If deTaxRateKbn = "" AndAlso blTaxRateKbn.Rows.Count > 0 Then
                ' 消費税率区分の値がない場合、取得データの一番目を指定する。
                deTaxRateKbn = Core.ReplaceNullValueAsString(blTaxRateKbn.Rows(0).Item("code_no"), "")
            End If

            ' Writes the integer form back into the box, so de and the displayed amount agree.
            Me.txtDaibiki_shinadai_kingaku.Value = DBHelper.GetInt(Me.txtDaibiki_shinadai_kingaku.Value)
            de = DBHelper.GetInt(Me.txtDaibiki_shinadai_kingaku.Value)  ' 代引き金額

            ' Starts from the tax currently in its box, which is kept unless the amount changed.
            daibiki_shinashohizei_kingaku = DBHelper.GetDecimal(Me.txtDaibiki_shinashohizei_kingaku.Text)

            ' deDaibiki_shinadai_kingaku caches the last amount that tax was computed for, so
            ' leaving the tax box with the amount unchanged keeps a manual tax edit.
            If deDaibiki_shinadai_kingaku <> de Then

                For Each RateRow As DataRow In blTaxRateKbn.Rows
                    If deTaxRateKbn = Core.ReplaceNullValueAsString(RateRow.Item("code_no"), "").Trim Then
                        ' The rate is the code_ryaku_nm column of the matching code row, read as a
                        ' whole number, with 0 for null.
                        Dim deTaxRate As Decimal = Core.ReplaceNullValueAsLong(RateRow.Item("code_ryaku_nm"), 0)
                        daibiki_shinashohizei_kingaku = Core.In_Tax_Calc(de, deTaxRate, deTaxCalcKbn)
                        Exit For
                    End If
                Next

                ' The cache is updated even when no code row matched, so the same amount is not
                ' tried again.
                deDaibiki_shinadai_kingaku = de

            End If

            Me.txtDaibiki_shinashohizei_kingaku.Text = daibiki_shinashohizei_kingaku.ToString

            ' Taxable amount; for example, an amount of 11000 with tax of 1000 gives 10000.
            Me.daibiki_shinakazei_kingaku = de - daibiki_shinashohizei_kingaku

            ' 代引表示の場合、送金金額計算を行う
            Me.Data.Head.daibiki_sbt = m_OrgDaibikiSbt
            ' daibiki_sbt is first put back to the value recorded before the previous SetView
            ' forced it to "1", so SetView judges from the original value. The remittance
            ' calculation runs only when SetView returns True.
            If SetView(Me.Data) Then
                Me.CalculateShinainshizei_kingaku(de, daibiki_shinashohizei_kingaku, Me.Data.Head.daibiki_sokin_kbn)
            End If

        End If
    End Sub

    Public Sub CalculateShinainshizei_kingaku(ByVal Daibiki_shinadai_kingaku As Decimal, ByRef daibiki_shinashohizei_kingaku As Decimal, ByVal daibiki_sokin_kbn As String)
        Dim ShinaTaxMst As New EntT070SigStgMst
        Dim RetDataRow As DataRow
        RetDataRow = Nothing

        ' 2016/05/31
        ' 税込料金を渡していたのを、税抜料金を渡すように修正
        daibiki_shinakazei_kingaku = Daibiki_shinadai_kingaku - daibiki_shinashohizei_kingaku

        ' 代引金額と消費税金額の額から、印紙税を算出する。
        RetDataRow = Nothing
        ' Stamp duty is looked up by the taxable amount, not by the amount including tax.
        RetDataRow = T070SigStgMst.GetShinainshizei_kingaku(daibiki_shinakazei_kingaku)

        If RetDataRow Is Nothing Then
            daibiki_shinainshizei_kingaku = 0
        Else
            daibiki_shinainshizei_kingaku = DBHelper.GetDecimal(RetDataRow("CONSTANT01"))
        End If
        ' Example: an amount of 11000 and tax of 1000 give a taxable amount of 10000; if the
        ' returned row holds 200, the remittance amount below is 10800.
        lblDaibiki_shinainshizei_kingaku.Text = Me.daibiki_shinainshizei_kingaku.ToString("#,##0")

        ' 代引金額から印紙税を引く
        daibiki_shinasokin_kingaku = Daibiki_shinadai_kingaku - daibiki_shinainshizei_kingaku
        lblDaibiki_shinasokin_kingaku.Text = Me.daibiki_shinasokin_kingaku.ToString("#,##0")

        If daibiki_shinasokin_kingaku > 0 Then
            ' 送金手数料を計算する。

            Dim drv As DataRow = Nothing
            Dim blPodStg As DataTable = T070PodStg.GetPodStgList
            ' The remittance category defaults to "0" and is replaced by the first linkage row's
            ' sokin_kbn when that is not empty.
            Dim SOKIN_KBN_NORMAL = "0" ' 通常
            If blPodStg.Rows.Count > 0 Then
                RetDataRow = blPodStg.Rows(0)
                If DBHelper.GetString(RetDataRow("sokin_kbn")) <> String.Empty Then
                    SOKIN_KBN_NORMAL = DBHelper.GetString(RetDataRow("sokin_kbn"))
                End If
            End If

            ' The fee is looked up by remittance amount and that category; if no row is returned,
            ' the fee is 0.
            RetDataRow = T070SigStgMst.GetShinasokin_amn(Me.daibiki_shinasokin_kingaku, SOKIN_KBN_NORMAL)

            If RetDataRow Is Nothing Then
                daibiki_shinasokin_amn = 0
            Else
                daibiki_shinasokin_amn = DBHelper.GetDecimal(RetDataRow("CONSTANT01"))
            End If
        Else
            daibiki_shinasokin_amn = 0
        End If
        lblDaibiki_shinasokin_amn.Text = Me.daibiki_shinasokin_amn.ToString("#,##0")

    End Sub

    ''' <summary>
    ''' 表示をクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearView()

        ' Setting a Decimal to Nothing makes it 0, matching the "0" labels.
        daibiki_shinakazei_kingaku = Nothing
        daibiki_shinainshizei_kingaku = Nothing
        lblDaibiki_shinainshizei_kingaku.Text = "0"
        daibiki_shinasokin_kingaku = Nothing
        lblDaibiki_shinasokin_kingaku.Text = "0"
        daibiki_shinasokin_amn = Nothing
        lblDaibiki_shinasokin_amn.Text = "0"

        gdaibiki_sokin_kbn = String.Empty
        gkanyusya_nm = String.Empty
        gfurikae_account = String.Empty
        gsogo_account = String.Empty

        ' Resetting the cache makes the next Calcluate recompute the tax, unless the entered
        ' amount is also 0.
        deDaibiki_shinadai_kingaku = Nothing

    End Sub

    ''' <summary>
    ''' Shipment data held from the last SetView and read again by Calcluate.
    ''' </summary>
    Dim Data As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

    ' SetView が上書きする前の daibiki_sbt
    Private m_OrgDaibikiSbt As String

    ''' <summary>
    ''' 画面表示処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetView(argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        Dim blData As New DataTable
        Data = argData
        ' Recorded before daibiki_sbt is overwritten below; Calcluate restores it before each
        ' re-entry.
        m_OrgDaibikiSbt = Data.Head.daibiki_sbt

        ' A missing member id fills member, PC and login user from the system context; the linkage
        ' and member lookups below use these keys.
        If Data.Head.com_member_id = String.Empty Then
            Data.Head.com_member_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID
            Data.Head.com_pc_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID
            Data.Head.login_user_id = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID
        End If

        ' 代引情報の設定
        Dim dvDaibiki As Boolean = True
        ' Only an explicit "0" turns the cash-on-delivery display off; an empty or any other value
        ' leaves it on.
        If Not String.IsNullOrEmpty(Data.Head.daibiki_sbt) AndAlso Data.Head.daibiki_sbt = "0" Then
            dvDaibiki = False
        End If

        ' The header is forced to these values before the lookups below, which receive Data.
        Data.Head.motochaku_sbt = "0"
        Data.Head.daibiki_sbt = "1"

        Dim blCommonData As DataTable = New DataTable
        Dim RetCommonDataRow As DataRow = Nothing
        Dim blDaibikiData As DataTable = New DataTable
        Dim RetDaibiki As String = String.Empty
        Dim blCIGData As DataTable = New DataTable
        Dim blDaibikiDataEX As DataTable = New DataTable

        ' 取得件数に応じてRetDaibiki = ""  代引き関連表示
        '                               "1"：エラー処理（現状は印刷ボタンを無効）
        '                               "2"：エラー処理（発行済み確認の警告を表示）

        Select Case Me.Data.Head.input_kbn
            ' Each branch's lookup fills RetDaibiki, and a False result sets it to "1". Only "2"
            ' stops this method below; "1" alone still lets it return True.
            Case "1", "3", "2", "4"
                If Biz.BizCommon.GetDaibikiKbnStandard(Data, RetCommonDataRow, blDaibikiData, RetDaibiki) = False Then
                    '一マスタも存在しない
                    '件数に応じて以下のメッセージを表示
                    '0件：代引き連携マスタにデータがありません。
                    RetDaibiki = "1"
                End If
            Case "5", "6"
                ' 出荷
                If Biz.BizCommon.GetDaibikiKbnSyukka(Data, RetCommonDataRow, blDaibikiData, RetDaibiki) = False Then
                    '一件以上存在しない場合
                    '件数に応じて以下のメッセージを表示
                    '0件：代引き連携マスタにデータがありません。
                    RetDaibiki = "1"
                End If
            ' For input_kbn "7", the member's branch link category chooses between the
            ' direct-branch lookup and the nationwide lookup.
            Case "7"
                ' 支店連携区分
                '  1	支店直接
                '  2	全国
                Dim dr As DataRow = Entity.T070MemberLinDic.GetMemberLinDic(Data.Head.com_member_id, Data.Head.com_pc_id, Data.Head.login_user_id)

                If Not dr Is Nothing Then
                    ' 支店連携区分
                    If dr("siten_ren_kahi_kbn").ToString = "1" Then
                        ' 支店直接
                        If Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu(Data, RetCommonDataRow, blDaibikiData, blCIGData, RetDaibiki) = False Then
                            '一マスタも存在しない
                            '件数に応じて以下のメッセージを表示
                            '0件：代引き連携マスタにデータがありません。
                            RetDaibiki = "1"
                        End If
                    ElseIf dr("siten_ren_kahi_kbn").ToString = "2" Then
                        ' 全国
                        If Biz.BizCommon.GetDaibikiKbnZenkoku(Data, RetCommonDataRow, blDaibikiData, blCIGData, blDaibikiDataEX, RetDaibiki) = False Then
                            '一マスタも存在しない
                            '件数に応じて以下のメッセージを表示
                            '0件：代引き連携マスタにデータがありません。
                            RetDaibiki = "1"
                        End If
                    Else
                        ' Any other category only shows an error message, and RetDaibiki keeps its
                        ' empty starting value.
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' 支店連携区分が取得できませんでした。
                    End If
                Else
                    ' 支店連携区分なしを明示的にログに残す
                    WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                    RetDaibiki = "1"
                End If
            ' Unknown screen kinds are logged and treated as an error.
            Case Else
                ' 想定外
                WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                RetDaibiki = "1"
        End Select
        ' 送金区分　関連項目
        If Data.Head.daibiki_sokin_kbn = String.Empty Then
            ' Filled only when the header has no remittance category; an existing value and its
            ' account fields are kept.
            Dim blPodStg As DataTable = T070PodStg.GetPodStgList(Data.Head.com_member_id, Data.Head.com_pc_id, Data.Head.login_user_id)
            If blPodStg.Rows.Count > 0 Then
                Data.Head.daibiki_sokin_kbn = DBHelper.GetString(blPodStg(0)("daibiki_sokin_kbn"))
                Data.Head.kanyusya_nm = DBHelper.GetString(blPodStg(0)("kanyusya_nm"))
                If DBHelper.GetString(blPodStg(0)("furikae_account1")) <> String.Empty Then
                    ' Each account number is its three parts joined; if the first part is empty,
                    ' the header field is left unchanged.
                    Data.Head.furikae_account = DBHelper.GetString(blPodStg(0)("furikae_account1")) + DBHelper.GetString(blPodStg(0)("furikae_account2")) + DBHelper.GetString(blPodStg(0)("furikae_account3"))
                End If
                If DBHelper.GetString(blPodStg(0)("sogo_account1")) <> String.Empty Then
                    Data.Head.sogo_account = DBHelper.GetString(blPodStg(0)("sogo_account1")) + DBHelper.GetString(blPodStg(0)("sogo_account2")) + DBHelper.GetString(blPodStg(0)("sogo_account3"))
                End If
            End If
        End If

        gdaibiki_sokin_kbn = Data.Head.daibiki_sokin_kbn
        gkanyusya_nm = Data.Head.kanyusya_nm
        gfurikae_account = Data.Head.furikae_account
        gsogo_account = Data.Head.sogo_account

        ' The tax box is editable only when the amount box is enabled and ChkTaxKbn returns "1";
        ' each ChkTaxKbn call reads the linkage list again.
        If Me.txtDaibiki_shinadai_kingaku.Enabled = True AndAlso Me.ChkTaxKbn() = "1" Then
            Me.txtDaibiki_shinashohizei_kingaku.Enabled = True
        Else
            Me.txtDaibiki_shinashohizei_kingaku.Enabled = False
            ' Without tax (ChkTaxKbn "0"), the tax is forced to 0; with tax, a disabled box keeps
            ' its current value.
            If Me.ChkTaxKbn() = "1" Then
            Else
                ' 消費税を付加しないため、常に0とする。
                Me.txtDaibiki_shinashohizei_kingaku.Text = "0"
            End If
            ' The remittance copies are cleared whenever the tax box is disabled, while the header
            ' keeps its values.
            gdaibiki_sokin_kbn = String.Empty
            gkanyusya_nm = String.Empty
            gfurikae_account = String.Empty
            gsogo_account = String.Empty

        End If

        ' For a reissue with a print number, a matching print label row whose yobi9_kbn is "1"
        ' turns the warning into "1", which skips the early return below.
        If RetDaibiki = "2" AndAlso Not Data.Head.print_no.Equals(String.Empty) Then
            ' 再発行
            ' 印刷番号データを取得する
            If m_PrtLblCnfMstData Is Nothing Then
                m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(Me.Data, String.Empty)
            End If
            ' Single quotes are doubled so the print number can sit inside the DataTable.Select
            ' filter literal.
            Dim drRetCorrugatedCarton() As DataRow = m_PrtLblCnfMstData.Select("comprint_no = '" + Data.Head.print_no.Trim.Replace("'", "''") + "'")
            If drRetCorrugatedCarton.Length > 0 AndAlso Core.ReplaceNullValueAsString(drRetCorrugatedCarton(0)("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                RetDaibiki = "1"
            End If
        End If

        ' A reissue warning hides the fee labels, zeroes the fee and returns False, so Calcluate
        ' skips the remittance calculation.
        If RetDaibiki = "2" Then

            ' 上記のエラー処理の場合非表示にする
            ' 送金手数料（入力エリア右上）を非表示にする（2010/07）
            Me.lblDaibiki_shinasokin_amn.Visible = False
            Me.lblDaibiki_shinasokin_amn2.Visible = False

            Me.lblDaibiki_shinasokin_amn.Text = "0"
            daibiki_shinasokin_amn = Nothing

            ' ※再発行された場合には現状エラーとしておく
            Return False

        End If

        ' The same hiding applies when cash-on-delivery was explicitly off.
        If dvDaibiki = False Then

            Me.lblDaibiki_shinasokin_amn.Visible = False
            Me.lblDaibiki_shinasokin_amn2.Visible = False

            Me.lblDaibiki_shinasokin_amn.Text = "0"
            daibiki_shinasokin_amn = Nothing
            Return False
        End If

        Me.lblDaibiki_shinasokin_amn.Visible = True
        Me.lblDaibiki_shinasokin_amn2.Visible = True

        ' Recalculates with the amount as an integer and the tax text as a decimal; Calcluate
        ' calls the same method again after this returns True.
        Me.CalculateShinainshizei_kingaku(DBHelper.GetInt(Me.txtDaibiki_shinadai_kingaku.Value),
                                          DBHelper.GetDecimal(Me.txtDaibiki_shinashohizei_kingaku.Text), Me.Data.Head.daibiki_sokin_kbn)
        Return True

    End Function

    ''' <summary>
    ''' 明細．課税区分（消費税表示区分）を返す。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ChkTaxKbn() As String
        ' 税計算区分の取得

        Dim detblPodStg As DataTable = T070PodStg.GetPodStgList()
        ' With no linkage row, the category stays "0", so no tax is reported.
        Dim deTaxRateKbn As String = "0"
        Dim Ret_kbn As String
        If detblPodStg.Rows.Count > 0 Then
            Dim drv As DataRow = Nothing

            drv = detblPodStg.Rows(0)   ' 代引き連携マスタは常に1つ

            deTaxRateKbn = DBHelper.GetString(drv("tax_rate_kbn")).Trim

        End If
        ' Only an exact "0" means no tax; an empty or any other category returns "1".
        If deTaxRateKbn.Equals("0") = True Then
            Ret_kbn = "0"
        Else
            Ret_kbn = "1"
        End If

        Return Ret_kbn
    End Function


End Class
