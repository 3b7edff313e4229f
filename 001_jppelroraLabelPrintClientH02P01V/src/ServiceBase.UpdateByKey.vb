' Fills the invoice-type dropdown from print-label configuration rows and saves one
' shipping-schedule entry with its detail rows. Both dropdown methods remember the current
' selection and store the full query result in PrintNoData. They filter the rows by the m_Conveni
' flag, rebuild the list behind a blank first item, then restore the selection or pick the only
' real item. UpdateData stamps the head and detail rows with session login values and resolves JIS
' codes for three address blocks. Inside one transaction it writes the head, replaces the details,
' updates related multi-piece rows and runs a fee-type check chosen by input_kbn; one more update
' follows the commit.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class ServiceBase

#Region "メンバー変数"

#End Region

#Region "【発送予定入力結果】料金種別事前登録情報更新"
    ''' <summary>【発送予定入力結果】料金種別事前登録情報更新</summary>
    ''' <param name="argData">入力データのモデルクラス</param>
    ''' <param name="cmbPrintNo">送り状種別コンボボックス</param>
    Public Sub SetPrintNoControl(ByVal argData As T070DpcPlnTrxData, ByVal cmbPrintNo As DropDown)
        ''添付文書用変数の宣言（料金種別事前登録関連）
        Dim itemD As Z01I01V01.Controls.DropDownItems
        Dim selItemD() As DataRow
        Dim s_CompPrintDt As DataTable
        Dim str_rll_Conveni As String
        ''設定ダイアログから戻った場合に繰り返し選択する
        Dim COMPRINT_NO As String = String.Empty
        ' The value is read before SetItems replaces the list, so it can be put back after the
        ' reload.
        If CType(cmbPrintNo, ListControl).SelectedValue Is Nothing = False Then
            COMPRINT_NO = CType(cmbPrintNo, ListControl).SelectedValue.ToString
        End If
        ' PrintNoData keeps the whole unfiltered result even though the dropdown shows only the
        ' filtered subset.
        s_CompPrintDt = Z01I01V01.Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems(argData)
        ''送り状種別内容保存
        Me.PrintNoData = s_CompPrintDt
        ''送り状種別コンボボックスに事前登録データをセットする
        itemD = New Z01I01V01.Controls.DropDownItems
        ' The blank entry has a Nothing value and sits at index 0, so index 0 means no selection;
        ' the auto-select check at the end relies on this.
        itemD.Add(Nothing, String.Empty)
        ' With m_Conveni True only rows whose convenience_uketori_kbn is '1' are listed; otherwise
        ' rows with a value other than '1' are listed.
        str_rll_Conveni = "convenience_uketori_kbn <> '1'"
        If Me.m_Conveni = True Then
            str_rll_Conveni = "convenience_uketori_kbn = '1'"
        End If
        selItemD = s_CompPrintDt.Select(str_rll_Conveni)
        Dim dr As DataRow
        Dim set_name As String, set_cd As String
        For Each dr In selItemD
            ' Null columns become empty strings. The code is trimmed because it is the value
            ' matched when a previous selection is restored.
            set_cd = ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim()
            set_name = ReplaceNullValueAsString(dr("report_type_nm"), String.Empty)
            itemD.Add(set_cd, set_name)
        Next dr
        cmbPrintNo.SetItems(itemD)
        If COMPRINT_NO <> String.Empty Then
            ' If the code is no longer among the items, the assignment leaves SelectedValue as
            ' Nothing, which the next check tests.
            CType(cmbPrintNo, ListControl).SelectedValue = COMPRINT_NO
            ' The warning shows only when InitFlg is False, the restore failed and the code is
            ' absent from the whole unfiltered table. A code dropped only by the convenience
            ' filter therefore clears without a warning. Quotes are doubled so the code cannot
            ' break the filter expression.
            If InitFlg = False AndAlso CType(cmbPrintNo, ListControl).SelectedValue Is Nothing = True AndAlso s_CompPrintDt.Select("comprint_no = '" + COMPRINT_NO.Replace("'", "''") + "'").Length = 0 Then
                MessageBox.Show("選択中の送り状種別がクリアされます", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        ''コンボボックスでアイテム空以外も存在して、アイテム選択が空ならば、一番目のアイテム選択する。
        If CType(cmbPrintNo, ComboBox).SelectedIndex <= 0 AndAlso _
            CType(cmbPrintNo, ComboBox).Items.Count = 2 AndAlso cmbPrintNo.Enabled = True Then
            ' Items.Count = 2 means the blank plus exactly one real entry. For example, one
            ' matching row gives [blank, row], so index 1 is chosen when nothing is selected and
            ' the dropdown is enabled.
            CType(cmbPrintNo, ComboBox).SelectedIndex = 1
        End If
    End Sub
    ''' <summary>【発送予定入力結果】一体型料金種別事前登録情報更新</summary>
    ''' <param name="argData">入力データのモデルクラス</param>
    ''' <param name="cmbPrintNo">送り状種別コンボボックス</param>
    Public Sub SetPrintNoControl_Ittai(ByVal argData As T070DpcPlnTrxData, ByVal cmbPrintNo As DropDown)
        ''添付文書用変数の宣言（料金種別事前登録関連）
        Dim itemD As Z01I01V01.Controls.DropDownItems
        Dim selItemD() As DataRow
        Dim s_CompPrintDt As DataTable
        Dim str_rll_Conveni As String
        ''設定ダイアログから戻った場合に繰り返し選択する
        Dim COMPRINT_NO As String = String.Empty
        If CType(cmbPrintNo, ListControl).SelectedValue Is Nothing = False Then
            COMPRINT_NO = CType(cmbPrintNo, ListControl).SelectedValue.ToString
        End If
        s_CompPrintDt = Z01I01V01.Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems(argData)
        ''送り状種別内容保存
        Me.PrintNoData = s_CompPrintDt
        ''送り状種別コンボボックスに事前登録データをセットする
        itemD = New Z01I01V01.Controls.DropDownItems
        ' As in SetPrintNoControl, index 0 is a blank entry with a Nothing value.
        itemD.Add(Nothing, String.Empty)
        str_rll_Conveni = "convenience_uketori_kbn <> '1'"
        If Me.m_Conveni = True Then
            str_rll_Conveni = "convenience_uketori_kbn = '1'"
        End If
        selItemD = s_CompPrintDt.Select(str_rll_Conveni)
        For Each dr As DataRow In selItemD
            ''一体型選択の用追加条件を追加すく
            Dim set_name As String, set_cd As String
            Dim ittai_picking_kbn As String
            Dim ittai_paid_kbn As String
            set_cd = ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim()
            set_name = ReplaceNullValueAsString(dr("report_type_nm"), String.Empty)
            ittai_picking_kbn = ReplaceNullValueAsString(dr("ittai_picking_kbn"), String.Empty)
            ittai_paid_kbn = ReplaceNullValueAsString(dr("ittai_paid_kbn"), String.Empty)
            ' Rows with ittai_picking_kbn or ittai_paid_kbn equal to "1" are skipped. Under the
            ' same convenience filter, this list is a subset of what SetPrintNoControl shows.
            If ittai_picking_kbn = "1" Or ittai_paid_kbn = "1" Then
                Continue For
            Else
                itemD.Add(set_cd, set_name)
            End If
        Next dr
        cmbPrintNo.SetItems(itemD)
        If COMPRINT_NO <> String.Empty Then
            CType(cmbPrintNo, ListControl).SelectedValue = COMPRINT_NO
            ' The test uses the unfiltered table, so a code removed only by the convenience or
            ' ittai filters is cleared without a warning.
            If InitFlg = False AndAlso CType(cmbPrintNo, ListControl).SelectedValue Is Nothing = True AndAlso s_CompPrintDt.Select("comprint_no = '" + COMPRINT_NO.Replace("'", "''") + "'").Length = 0 Then
                MessageBox.Show("選択中の送り状種別がクリアされます", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        ''コンボボックスでアイテム空以外も存在して、アイテム選択が空ならば、一番目のアイテム選択する。
        If CType(cmbPrintNo, ComboBox).SelectedIndex <= 0 AndAlso _
            CType(cmbPrintNo, ComboBox).Items.Count = 2 AndAlso cmbPrintNo.Enabled = True Then
            ' The same single-choice rule applies: blank plus one entry leads to index 1 when the
            ' dropdown is enabled and nothing is selected.
            CType(cmbPrintNo, ComboBox).SelectedIndex = 1
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns True only after the commit and the post-commit update both finish. Returns False
    ''' after a message and a rollback when a fee-type check fails or an exception occurs.
    ''' </summary>
    Protected Function UpdateData(ByVal kanri_no As String, ByVal meisai_no As String, ByVal meisai_eda_no As String, ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        Dim IsFlag As Boolean = False
        Dim dataAccess As DataAccess = DataAccess.GetInstance()

        ' lstModel is reset on each call and ends up holding only this argData.
        lstModel = New List(Of T070DpcPlnTrxData)()

        ''当データの各項目にマスタ.会員IDおよびマスタ.パソコンIDをセットする
        ''更新日時をセットする

        argData.Head.kanri_no = kanri_no
        argData.Head.meisai_no = meisai_no
        argData.Head.meisai_eda_no = meisai_eda_no

        ''ログインIDの設定
        argData.Head.com_member_id = SystemContext.ComMemberID
        argData.Head.com_pc_id = SystemContext.ComPcID
        argData.Head.koshin_login_group_id = SystemContext.LoginGroupID
        argData.Head.koshin_login_user_id = SystemContext.LoginUserID

        ''削除区分の設定
        argData.Head.del_kbn = "0"

        ' ToLongDateString gives a date-only text in the current culture's long date format, with
        ' no time part.
        argData.Head.koshin_ymd = DateTime.Now.ToLongDateString()

        Dim ken_code1 As String = String.Empty
        '' 都道府県設定
        Z01I01V01.SearchJisBridge.ShrJIS_GetJis(ReplaceNullValueAsString(argData.Head.todoke_kokyaku_tel, ""), ReplaceNullValueAsString(argData.Head.todoke_kokyaku_adr1, ""), ReplaceNullValueAsString(argData.Head.todoke_kokyaku_adr2, ""), ReplaceNullValueAsString(argData.Head.todoke_kokyaku_adr3, ""), ken_code1)
        ''check JIS code
        If (Not String.IsNullOrEmpty(ken_code1) AndAlso ken_code1 <> "00000000000" AndAlso ken_code1.Length = 11) Then
            argData.Head.todoke_kokyaku_jis = ken_code1
        End If
        ' Resetting here stops a code from the previous lookup being applied to this address if
        ' the next lookup leaves ken_code1 unchanged.
        ken_code1 = String.Empty
        '' 都道府県設定
        Z01I01V01.SearchJisBridge.ShrJIS_GetJis(ReplaceNullValueAsString(argData.Head.goirai_kokyaku_tel, ""), ReplaceNullValueAsString(argData.Head.goirai_kokyaku_adr1, ""), ReplaceNullValueAsString(argData.Head.goirai_kokyaku_adr2, ""), ReplaceNullValueAsString(argData.Head.goirai_kokyaku_adr3, ""), ken_code1)
        ''check JIS code
        If (Not String.IsNullOrEmpty(ken_code1) AndAlso ken_code1 <> "00000000000" AndAlso ken_code1.Length = 11) Then
            argData.Head.goirai_kokyaku_jis = ken_code1
        End If
        ken_code1 = String.Empty
        '' 都道府県設定
        Z01I01V01.SearchJisBridge.ShrJIS_GetJis(ReplaceNullValueAsString(argData.Head.syuka_kokyaku_tel, ""), ReplaceNullValueAsString(argData.Head.syuka_kokyaku_adr1, ""), ReplaceNullValueAsString(argData.Head.syuka_kokyaku_adr2, ""), ReplaceNullValueAsString(argData.Head.syuka_kokyaku_adr3, ""), ken_code1)
        ''check JIS code
        If (Not String.IsNullOrEmpty(ken_code1) AndAlso ken_code1 <> "00000000000" AndAlso ken_code1.Length = 11) Then
            argData.Head.syuka_kokyaku_jis = ken_code1
        End If

        ' Each detail row gets the head's kanri_no. Its login_group_id and login_user_id are
        ' copied from the head, while the koshin_ fields come from the current session.
        For Each dw As Z01I01V01.Entity.T070DpcPlnTrxBDw In argData.Detail
            dw.m_Detail.kanri_no = argData.Head.kanri_no
            ''ログインIDの設定
            dw.m_Detail.com_member_id = SystemContext.ComMemberID
            dw.m_Detail.com_pc_id = SystemContext.ComPcID
            dw.m_Detail.login_group_id = argData.Head.login_group_id
            dw.m_Detail.login_user_id = argData.Head.login_user_id
            dw.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
            dw.m_Detail.koshin_login_user_id = SystemContext.LoginUserID
            dw.m_Detail.koshin_ymd = DateTime.Now.ToLongDateString()
        Next

        Me.lstModel.Add(argData)

        Dim dtTorikomi As New DataTable

        Dim lstModelAll As New List(Of T070DpcPlnTrxData)()

        ''汎用発送であるか否かを判別させる
        Dim yuso As Integer = DBHelper.GetInt(argData.Head.yuso_kosu)
        ''汎用発送の場合
        If yuso >= 2 And argData.Head.todoke_group_cd = "" Then
            dtTorikomi = Me.EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, True)
        ElseIf yuso < 2 And argData.Head.todoke_group_cd <> "" Then
            dtTorikomi = Me.EntTemplate.SelectHeadDataFromTodokeGroupBatNo(argData.Head.todoke_group_bat_no, True)
        ElseIf yuso >= 2 And argData.Head.todoke_group_cd <> "" Then
            dtTorikomi = Me.EntTemplate.SelectHeadDataFromTodokeGroupBatNo(argData.Head.todoke_group_bat_no, True)
        End If
        Try

            ' Every write from here up to Commit shares this transaction. Each failure path below
            ' rolls back before returning.
            dataAccess.BeginTransaction()

            ''6.02.05　出荷日と持込日設定
            SetSashidashi_kbn(argData)

            ' "1" and "2" become "3", "3" is kept, and any other value becomes "0". A Nothing
            ' value throws here, and the Catch block then rolls back and returns False.
            If argData.Head.input_hojo_kbn.Equals("1") Then
                argData.Head.input_hojo_kbn = "3"
            Else
                If argData.Head.input_hojo_kbn.Equals("2") Then
                    argData.Head.input_hojo_kbn = "3"
                ElseIf argData.Head.input_hojo_kbn.Equals("3") Then
                Else
                    argData.Head.input_hojo_kbn = "0"
                End If
            End If

            ''発送先情報登録・更新
            Ent.UpdateHeadData_1(dataAccess, argData.Head)
            Ent.UpdateHeadData_2(dataAccess, argData.Head)
            ''発送予定入力データへ登録・更新
            Ent.UpdateHeadData_3(dataAccess, argData.Head, True)

            ''明細データを一旦削除
            Ent.DeleteTableData(dataAccess, kanri_no, "T070DpcPlnTrxBDw")
            ''明細データの再登録
            Ent.InsertDetailData(dataAccess, argData.Detail)
            ''【汎用発送のレコードを更新】
            If dtTorikomi.Rows.Count > 0 Then
                ' And binds tighter than Or, so this condition reduces to yuso >= 2 whatever the
                ' group code is. The empty ElseIf means group-only shipping with yuso below 2 gets
                ' no related-row update.
                If yuso >= 2 And argData.Head.todoke_group_cd = "" Or yuso >= 2 And argData.Head.todoke_group_cd <> "" Then
                    ''汎用発送（数値＜数量＞で「2」以上指定）データ更新
                    Me.EntTemplate.UpdateForComYuso1(dataAccess, dtTorikomi, argData.Head)
                    Me.EntTemplate.UpdateForComYuso2(dataAccess, dtTorikomi, argData.Head)
                    Me.EntTemplate.UpdateForComYuso3(dataAccess, dtTorikomi, argData.Head)
                ElseIf yuso < 2 And argData.Head.todoke_group_cd <> "" Then
                End If
            End If
            ''ログインIDの設定
            If ReplaceNullValueAsString(argData.Head.com_member_id, "").Trim() = "" Then
                ' The head has already been written above, so these defaults only change the
                ' in-memory argData passed to the fee-type checks below.
                argData.Head.com_member_id = SystemContext.ComMemberID
            End If
            If ReplaceNullValueAsString(argData.Head.com_pc_id, "").Trim() = "" Then
                argData.Head.com_pc_id = SystemContext.ComPcID
            End If
            ''ログインユーザーの設定
            If ReplaceNullValueAsString(argData.Head.login_user_id, "").Trim() = "" Then
                argData.Head.login_user_id = SystemContext.LoginUserID
            End If

            ''取得時に必要となる項目をセット
            Dim dtHeader As DataTable
            Dim DR As DataRow
            Dim tblUnchin As DataTable
            Dim tblSabCd As DataTable
            Dim tblItemData As DataTable
            Dim kgt_country_code As String

            ' DR starts as Nothing and the tables start empty; they are handed to whichever
            ' BizCommon check runs.
            dtHeader = New DataTable
            DR = Nothing

            tblSabCd = New DataTable
            kgt_country_code = String.Empty
            tblUnchin = New DataTable
            tblItemData = New DataTable
            ''データ追加処理
            Select Case argData.Head.input_kbn
                Case "1", "3", "2", "4"
                    Select Case argData.Head.yubin_sbt
                        Case "6"
                        Case Else
                            ' A False result shows E0742019048, rolls back and returns before
                            ' Commit, so the head and detail writes are undone.
                            If (BizCommon.GetDaibikiKbnStandard(argData, DR, tblSabCd, kgt_country_code, BizCommon.GETKIND.Update)) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                                New String() {}), _
                                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dataAccess.Rollback()
                                Return False
                            End If
                    End Select
                Case "5", "6"
                    If (BizCommon.GetDaibikiKbnSyukka(argData, DR, tblSabCd, kgt_country_code, BizCommon.GETKIND.Update)) = False Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                        New String() {}), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dataAccess.Rollback()
                        Return False
                    End If
                Case "7"
                    ''支店連携のチェックを加える
                    Dim unt_row As DataRow = T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, argData.Head.com_pc_id, argData.Head.login_user_id)
                    If unt_row IsNot Nothing Then
                        If unt_row("siten_ren_kahi_kbn").ToString = "1" Then
                            If (BizCommon.GetDaibikiKbnShitenCyokusetsu(argData, DR, tblSabCd, tblUnchin, kgt_country_code, BizCommon.GETKIND.Update)) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                                New String() {}), _
                                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dataAccess.Rollback()
                                Return False
                            End If
                        ElseIf unt_row("siten_ren_kahi_kbn").ToString = "2" Then
                            If (BizCommon.GetDaibikiKbnZenkoku(argData, DR, tblSabCd, tblUnchin, tblItemData, kgt_country_code, BizCommon.GETKIND.Update)) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                                New String() {}), _
                                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dataAccess.Rollback()
                                Return False

                            End If
                        Else
                            MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                        New String() {}), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            dataAccess.Rollback()
                            Return False
                        End If
                    Else
                        WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                        MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                        New String() {}), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dataAccess.Rollback()
                        Return False
                    End If
                Case Else
                    WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                    MessageBox.Show(MessageManger.GetMessage("E0742019048", _
                                    New String() {}), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    dataAccess.Rollback()
                    Return False
            End Select

            ' UpdateForComYuso3Unchin runs after Commit and outside the transaction, only when
            ' related rows were found and yuso >= 2. If it throws, the Catch block reports failure
            ' and returns False even though the main writes are already committed.
            dataAccess.Commit()
            ''汎用発送の際の工程更新
            If dtTorikomi.Rows.Count > 0 Then
                If yuso >= 2 Then
                    ''汎用発送（数値＜数量＞で「2」以上指定）データ更新
                    Me.EntTemplate.UpdateForComYuso3Unchin(dataAccess, dtTorikomi, argData.Head)
                End If
            End If

            IsFlag = True

        Catch ex As Exception
            ' This also covers exceptions from SetSashidashi_kbn, the input_hojo_kbn handling and
            ' the entity calls. The error is logged, E0742019013 is shown naming the data, and the
            ' transaction is rolled back.
            WriteErrLog.Write(ex, False)
            MessageBox.Show(MessageManger.GetMessage("E0742019013", _
                                                     New String() {"発送予定入力データ"}), _
                            "情報", MessageBoxButtons.OK, MessageBoxIcon.Error)
            dataAccess.Rollback()

            IsFlag = False
        End Try
        Return IsFlag
    End Function
    ''' <summary>
    ''' Appends argData to the caller's list; the key arguments do not affect the result.
    ''' </summary>
    Private Sub SetHead(ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, _
        ByRef lstModel As List(Of T070DpcPlnTrxData), _
        ByVal kanri_no As String, ByVal meisai_no As String, ByVal meisai_eda_no As String)

        lstModel.Add(argData)
    End Sub
    ''' <summary>
    ''' The dropdown's DataSource must be a DataTable with VALUE_MEMBER and DISPLAY_MEMBER columns,
    ''' or the cast or NewRow fails. The new row with value "0" is inserted at position 0, so it
    ''' appears first in the list.
    ''' </summary>
    Public Sub InsertMathItem(ByVal dropDown As DropDown)
        Dim dt = DirectCast(DirectCast(dropDown, ComboBox).DataSource, DataTable)
        Dim row = dt.NewRow
        row("VALUE_MEMBER") = "0"
        row("DISPLAY_MEMBER") = "標準"
        dt.Rows.InsertAt(row, 0)
    End Sub
End Class
