' Runs the paging, clearing, default-setup and grid-validation side of a WinForms label entry
' form. State is shared through inherited or partial members such as service, fnc, NowPage,
' NowGroup, ProcessMode and IsEnterAction. Navigation buttons ask service.SetPageData to load the
' neighbouring page and close the form with OK when it requests it. SetDefaultDetailData resets
' the detail area through a fixed sequence of service and user-control calls. CheckGridItem
' validates product grid cells, fills product data from the master table, and offers to register
' unknown codes.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants
Imports Byd.Connection

''' <summary>
''' 420107_ラベル作成（創作レタック小形）
''' </summary>
''' <remarks></remarks>
Partial Public Class Frm420107H02P01V01_7
    Inherits BaseEntryForm
    Implements IEntryForm

#Region "メンバー"

    '直前入力の集配局と顧客キー

    'Enterキー押下判定

#End Region

#Region "コントロール"

#End Region

#Region "フォームをOverride"
    ''' <summary>
    ''' キーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Control_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        ' IsEnterAction is raised only while the base key handler runs for the delivery group code
        ' textbox. It is lowered straight after the base call, so other controls and later events
        ' see it as False.
        If sender Is Ucl420107H02P01V01_Value_141.txtTodoke_group_cd Then
            IsEnterAction = True
        End If

        MyBase.Control_KeyDown(sender, e)

        IsEnterAction = False

    End Sub

#End Region

#Region "画面制御FUNC"

    ''' <summary>
    ''' 届け先郵便コード　離脱時　処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ucl420107H02P01V01_Value_14_txtTodoke_group_cd_Leave(sender As Object, e As System.EventArgs)
        ' The value control and its parent are captured now, because the check is deferred until
        ' after the Leave event has finished.
        Dim valueControl As ucl420107H02P01V01_Value_14 = Ucl420107H02P01V01_Value_141
        Dim parentControl As Control = valueControl.Parent

        ' BeginInvoke queues the check on the UI message loop, so it runs after the focus change
        ' completes. Controls.Contains checks only the form's direct children, so the check is
        ' skipped if the parent panel is no longer one of them when the queued call runs.
        valueControl.txtTodoke_group_cd.BeginInvoke(New MethodInvoker(Sub()
                                                                          If Me.Controls.Contains(parentControl) Then
                                                                              CheckTodokeGroupCd()
                                                                          End If
                                                                      End Sub))

    End Sub

    ''' <summary>
    ''' 明細初期値設定
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetDefaultDetailData()

        ' Clears the remembered previous customer keys for the delivery, requester and shipper
        ' sides before the detail area is rebuilt.
        LastTodoke_kokyaku_key_cd = String.Empty
        LastGoirai_kokyaku_key_cd = String.Empty
        LastShukka_kokyaku_key_cd = String.Empty

        service.InitLeisure(Ucl420107H02P01V01_Value_041, Ucl420107H02P01V01_Value_131)
        Ucl420107H02P01V01_Value_121.SetView()
        service.SetTemplatePageData(fnc, ProcessMode)

        ' The detail area always starts on group 2. Group status is applied to fnc in every mode
        ' except ProcessMode 2.
        NowGroup = 2
        If ProcessMode <> 2 Then
            fnc.SetGroupStatus(NowGroup)
        End If

        service.MotochakuCheck()

        ' In ProcessMode 1 both tracking-number boxes are blanked, and further down the scheduled
        ' delivery date is set to the current time.
        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_01_011.txtTsuiseki_no.Text = ""
            Ucl420107H02P01V01_Value_01_011.txtDaihyo_tsuiseki_no.Text = ""
        End If

        Ucl420107H02P01V01_Value_151.SetView()
        service.SetSetShohin()
        service.SecurityCheck()
        service.SetPrintNoCheck()
        service.SetMailEnable()

        ' Customising the shipping-piece count is allowed only when ProcessMode is 1.
        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = True
        Else
            Ucl420107H02P01V01_Value_07_021.txtYuso_kosu.CanCustomilze = False
        End If

        service.SetTodokeGroup()
        Ucl420107H02P01V01_Value_041.CheckKyokudome()
        service.ShiteibasyoCheck()
        service.ClearTempData()
        SetHikikaekin_syuyaku_kbn(Nothing, Nothing)

        If ProcessMode = 1 Then
            Ucl420107H02P01V01_Value_01_011.txtHaisoyoteidd_ymd.Value = DateTime.Now
        End If

        If Ucl420107H02P01V01_Value_05_021.chkGoirai_syuka_doitsu_kbn1.Checked Then
            Ucl420107H02P01V01_Value_05_021.SetControlEnableForSyuka(True)
        End If

        service.SetLabelEnabled(Me.Controls)

        If Ucl420107H02P01V01_Value_05_021.chkGoirai_syuka_doitsu_kbn1.Checked Then
            Ucl420107H02P01V01_Value_05_021.SetControlEnableForSyuka(False)
        End If

    End Sub

    ''' <summary>
    ''' 「次の画面へ」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(sender As System.Object, _
                              e As System.EventArgs) _
                              Handles btnNext.Click
        ' tmpDo_Next starts as False. It becomes True only if SetPageData sets it, and only then
        ' does the form close.
        Dim tmpDo_Next As Boolean
        Dim pagemode As Boolean
        '印刷時
        If (sender Is Nothing) Then
            '次の画面クリック
            pagemode = True
        Else
            ' A real button click passes a sender, so pagemode is False. Calling this handler with
            ' Nothing marks a print-driven page move, and pagemode becomes True.
            pagemode = False
        End If
        ' The target page is NowPage + 1, and NowPage advances only when SetPageData returns True.
        ' For example, with NowPage = 3 a successful call moves to 4, while a False return leaves
        ' it at 3.
        If service.SetPageData(fnc, NowPage + 1, "2", tmpDo_Next, pagemode) Then
            NowPage += 1
        End If

        If tmpDo_Next Then

            '次画面表示
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            '現在の画面を閉じる
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' 「前の画面へ」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPrevious_Click(sender As System.Object, _
                                  e As System.EventArgs) _
                                  Handles btnPrevious.Click

        ' Mirrors btnNext_Click but targets NowPage - 1. When SetPageData asks for it, this path
        ' also closes the form with DialogResult.OK.
        Dim tmpDo_Next As Boolean
        Dim pagemode As Boolean
        '印刷時
        If (sender Is Nothing) Then
            '次の画面クリック
            pagemode = True
        Else
            pagemode = False
        End If

        ' NowPage is decremented only on success. For example, from page 2 a True result gives
        ' page 1.
        If service.SetPageData(fnc, NowPage - 1, "2", tmpDo_Next, pagemode) Then
            NowPage -= 1
        End If


        If tmpDo_Next Then

            '次画面表示
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            '現在の画面を閉じる
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' 「クリア」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(sender As Object, e As System.EventArgs) Handles btnClear.Click
        'ComboBox
        Dim strSelectedValue As Object = cmbTemplate.SelectedValue
        ' InitFlg is True only for the duration of ClearControlsValue, so service code can tell a
        ' clear apart from user edits. It is reset to False before the border view is cleared.
        service.InitFlg = True
        Me.ClearControlsValue()
        service.InitFlg = False
        'LabelBorder
        service.ClearView()

        ' A clear puts the form back to group 1. This differs from SetDefaultDetailData, which
        ' uses group 2.
        NowGroup = 1
        fnc.SetGroupStatus(NowGroup)


        ' The template list is reloaded from the database, and the selection captured before
        ' clearing is restored only if the new list has at least one row.
        Dim dtComboBox As DataTable = T070DTplpcPlnTrxHer.GetTemplateList("2", "07")
        cmbTemplate.DataSource = dtComboBox
        If dtComboBox.Rows.Count > 0 Then
            ' 選択された値を復元
            cmbTemplate.SelectedValue = strSelectedValue
        End If

    End Sub

    ''' <summary>
    ''' 「モード変更」ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnModeChange_Click(sender As System.Object, _
                                    e As System.EventArgs) _
                                    Handles BtnModeChange.Click

    End Sub

    ''' <summary>
    ''' キー入力処理(alt+a)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm420107H02P01V01_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Alt+A toggles the grid's select-all checkbox and moves focus to it. Nothing happens
        ' while that checkbox is disabled.
        If e.KeyCode = Keys.A Then

            If (e.KeyData And Keys.Alt) = Keys.Alt Then

                If Ucl420107H02P01V01_Value_171.chkSelectAll.Enabled Then

                    Ucl420107H02P01V01_Value_171.chkSelectAll.Checked = Not Ucl420107H02P01V01_Value_171.chkSelectAll.Checked
                    Ucl420107H02P01V01_Value_171.chkSelectAll.Focus()

                End If
            End If

        End If
    End Sub

#End Region

#Region "Publicメソッド"

    ''' <summary>
    ''' 郵便物送り状印字番号変更時処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeFukuroYmd()

        ' Sets printNoSourceChangeFlg before fetching, then fills the print-number combo from the
        ' data service returns for the current print number.
        With Ucl420107H02P01V01_Value_131
            '印字番号変更時にデータ取得処理
            printNoSourceChangeFlg = True
            Dim tmpData As New T070DpcPlnTrxHer.T070DpcPlnTrxData
            tmpData = service.GetDataForPrintNo()
            service.SetPrintNoControl(tmpData, Ucl420107H02P01V01_Value_02_021.cmbPrint_no)
        End With

    End Sub

#End Region

#Region "画面項目をOverride"

    Protected Overrides Function CheckGridItem(ByVal argGrid As Object, _
                                       ByVal argRow As Integer, _
                                       ByVal argCol As Integer) As Boolean

        ' A row index below 1 with Rows.Count of 2 or less (header plus at most one row) is
        ' rejected as missing product name and count. Any other row index below 1 is accepted
        ' without checks.
        If argRow < 1 AndAlso DirectCast(argGrid, FlexGridEx).Rows.Count <= 2 Then
            MessageBox.Show(MessageManger.GetMessage("E0742019030", "品名と個数"), _
                             "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If argRow < 1 Then
            Return True
        End If

        With Ucl420107H02P01V01_Value_171
            Select Case .frgGrid.Cols(argCol).Name
                Case "shohin_cd"
                    Dim arlsv As New List(Of String)
                    '名称が同じである行を探す

                    Dim tmpValue As String
                    ' The product code is trimmed before these checks, but the duplicate scan
                    ' further down compares the raw, untrimmed cell values.
                    tmpValue = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)(argCol), "").Trim

                    ' A row with both an empty code and an empty name is accepted, so blank rows
                    ' pass.
                    If tmpValue = "" And DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_nm")) = "" _
                        Then
                        Return True
                    End If

                    ' Codes longer than 20 characters are rejected. For example, 21 characters
                    ' fail and 20 pass.
                    If tmpValue.Length > 20 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' When m_IsCheckGroup is True, the master lookup and the duplicate scan are
                    ' both skipped.
                    If m_IsCheckGroup = True Then
                        Return True
                    End If

                    ' A code found in the master table overwrites the row's name, quantity, weight
                    ' and unit price with the master values.
                    Dim tmpdr As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(tmpValue, Nothing)
                    If Not tmpdr Is Nothing Then

                        .frgGrid.Rows(argRow)("shohin_nm") = tmpdr("shohin_nm")
                        .frgGrid.Rows(argRow)("shohin_suryo") = tmpdr("shohin_suryo")
                        .frgGrid.Rows(argRow)("shohin_jyuryo") = tmpdr("shohin_jyuryo")
                        .frgGrid.Rows(argRow)("shohin_tanka") = tmpdr("shohin_tanka")
                        ' If the master row has a blank tax rate class, the first code_no of the
                        ' sorted 消費税率区分 code list is used instead.
                        If DBHelper.GetString(tmpdr("tax_rate_kbn")).Trim = "" Then
                            'code_no
                            .frgGrid.Rows(argRow)("tax_rate_kbn") = DBHelper.GetString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim
                        Else
                            .frgGrid.Rows(argRow)("tax_rate_kbn") = DBHelper.GetString(tmpdr("tax_rate_kbn")).Trim
                        End If
                    Else
                        ' For a code missing from the master table, field16 of the system control
                        ' row decides what happens. Only "1" offers registration; any other value
                        ' accepts the unknown code unchanged.
                        Dim dr As DataRow
                        '商品管理区分
                        dr = T070SysControl.FindByPrimaryKey()
                        If dr IsNot Nothing AndAlso DBHelper.GetString(dr("field16")) = "1" Then

                            ' Cancel rejects the cell. OK opens the product registration dialog,
                            ' pre-filled with the row's current values.
                            Dim msgResult As DialogResult = MessageBox.Show(MessageManger.GetMessage("I0742010009", "商品番号"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                            If msgResult = Windows.Forms.DialogResult.Cancel Then
                                Return False
                            Else
                                '新しい商品
                                Dim m08 As New M08P01V01.Frm420107M08P01V01(1)
                                m08.shohin_cd = DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_cd"))
                                m08.shohin_nm = DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_nm"))
                                m08.shohin_suryo = DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_suryo"))
                                m08.shohin_jyuryo = DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_jyuryo"))
                                m08.shohin_tanka = DBHelper.GetString(.frgGrid.Rows(argRow)("shohin_tanka"))
                                m08.tax_rate_kbn = DBHelper.GetString(.frgGrid.Rows(argRow)("tax_rate_kbn")).Trim

                                ' The dialog fills dt. An empty dt, for example when the dialog is
                                ' dismissed, leaves the row as it was but still continues to the
                                ' duplicate scan.
                                m08.setShohin = False
                                Dim dt As New DataTable
                                m08.showSubDialog(dt)
                                If dt.Rows.Count > 0 Then
                                    '新規設定したデータを画面に設置する
                                    .frgGrid.Rows(argRow)("shohin_cd") = dt.Rows(0)("shohin_cd")
                                    .frgGrid.Rows(argRow)("shohin_nm") = dt.Rows(0)("shohin_nm")
                                    .frgGrid.Rows(argRow)("shohin_suryo") = dt.Rows(0)("shohin_suryo")
                                    .frgGrid.Rows(argRow)("shohin_jyuryo") = dt.Rows(0)("shohin_jyuryo")
                                    .frgGrid.Rows(argRow)("shohin_tanka") = dt.Rows(0)("shohin_tanka")
                                    .frgGrid.Rows(argRow)("tax_rate_kbn") = DBHelper.GetString(dt.Rows(0)("tax_rate_kbn")).Trim

                                End If


                            End If

                        End If

                    End If

                    ' Scans every data row, skipping empty codes, and fails on the first code
                    ' already seen. For example, codes "A", "", "A" fail on the third row.
                    Dim i As Integer
                    For i = 1 To .frgGrid.Rows.Count - 1
                        tmpValue = Core.ReplaceNullValueAsString(.frgGrid.Rows(i)(argCol), "")
                        If tmpValue = "" Then
                            Continue For
                        Else
                            If arlsv.Contains(tmpValue) Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019006"), _
                                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                        arlsv.Add(tmpValue)
                    Next

                Case "shohin_nm"

                    Dim shohin_nm As String
                    shohin_nm = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("shohin_nm"), "")

                    ' The name must be non-blank after trimming. Its length is measured with
                    ' Core.LpcLengthB rather than String.Length, and values over 50 are rejected.
                    If shohin_nm.Trim = String.Empty Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "品名"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If Core.LpcLengthB(shohin_nm) > 50 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016", ""), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End If

                Case "shohin_suryo"

                    Dim shohin_suryo As String
                    shohin_suryo = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("shohin_suryo"), "")

                    ' An empty quantity or the exact string "0" is rejected. Because this is a
                    ' string comparison, a value like "00" passes the zero test.
                    If shohin_suryo = String.Empty OrElse shohin_suryo = "0" Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019030", "個数"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Quantities longer than 5 characters are rejected. For example, "123456"
                    ' fails.
                    If shohin_suryo.Length > 5 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case "shohin_jyuryo"

                    Dim shohin_jyuryo As String
                    shohin_jyuryo = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("shohin_jyuryo"), "")

                    ' Weight is optional, with only a 5-character limit. Unit price and amount are
                    ' limited to 7 characters each.
                    If shohin_jyuryo.Length > 5 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case "shohin_tanka"

                    Dim shohin_tanka As String
                    shohin_tanka = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("shohin_tanka"), "")

                    If shohin_tanka.Length > 7 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                Case "shohin_kingaku"

                    Dim shohin_kingaku As String
                    shohin_kingaku = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("shohin_kingaku"), "")

                    If shohin_kingaku.Length > 7 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If


                Case "tax_rate_kbn"

                    Dim tax_rate_kbn As String
                    tax_rate_kbn = Core.ReplaceNullValueAsString(.frgGrid.Rows(argRow)("tax_rate_kbn"), "")

                    ' The tax rate class may be at most 2 characters long.
                    If tax_rate_kbn.Length > 2 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019016"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

            End Select
        End With

        ' Columns not listed above, and listed columns that pass their checks, are accepted.
        Return True
    End Function

#End Region

End Class
