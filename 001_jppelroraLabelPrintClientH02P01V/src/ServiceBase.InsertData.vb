' Saves a shipment plan entered on screen as one or more header-and-detail records in a single
' transaction. InsertData first expands the input into lstModel according to the shipment count
' and the delivery group code. It then fills in JIS codes and fixed flags, inserts each record,
' and queues management numbers for auto-print when that is on. It checks the cash-on-delivery
' member class for the screen type and commits only if that check passes. InitModel,
' SetListForTodokeGroup and the other helpers build the records that the loop inserts.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class ServiceBase

#Region "・プライベートメソッド(Insert/Update)"

    ''' <summary>
    ''' 挿入データかをチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function InsertData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        ' retVal stays False unless the commit is reached, so every early exit and the Catch path
        ' report failure.
        Dim retVal As Boolean = False
        Dim dAccess = DataAccess.GetInstance()

        ' lstModel is a class field, so it is reset on every call; otherwise records from an
        ' earlier call would be inserted again.
        lstModel = New List(Of Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' The shipment count decides the expansion. For example, a count of 3 with an empty group
        ' code takes the first branch, and a count of 1 with a group code takes the third.
        Dim iYusoKosu As Integer = DBHelper.GetInt(argData.Head.yuso_kosu)

        If iYusoKosu >= 2 And argData.Head.todoke_group_cd = "" Then
            '送り個数が2以上かつ届け個数が1以上
            SetListForYusoKosu(dAccess, argData, lstModel, iYusoKosu, 1)
        ElseIf iYusoKosu >= 2 And argData.Head.todoke_group_cd <> "" Then
            '送り個数が2以上かつ届け個数が1以上
            SetListForTodokeGroupAndYusoKosu(dAccess, argData, lstModel, iYusoKosu, 1)
        ElseIf iYusoKosu < 2 And argData.Head.todoke_group_cd <> "" Then
            '送り個数が1以下かつ届け個数が1以上
            SetListForTodokeGroup(dAccess, argData, lstModel, 1)
        Else
            'イニシャライズ
            InitModel(dAccess, argData, 1)

            ' Only when there is no multi-package and no group split is argData itself inserted,
            ' as a single record that InitModel has just numbered.
            lstModel.Add(argData)
        End If

        Dim iNo As Integer = 1
        Dim dteT063WrkTblFwdDat As DataTable = Nothing
        ' The forward table is built only for auto-print, so it stays Nothing otherwise and the
        ' later save checks for that.
        If IsAutoPrint Then
            dteT063WrkTblFwdDat = New DataTable
            dteT063WrkTblFwdDat.Columns.Add("machine_id", GetType(String))
            dteT063WrkTblFwdDat.Columns.Add("process_id", GetType(String))
            dteT063WrkTblFwdDat.Columns.Add("sort_seq", GetType(Integer))
            dteT063WrkTblFwdDat.Columns.Add("value01", GetType(String))
            dteT063WrkTblFwdDat.AcceptChanges()
        End If

        Try
            'トランザクション開始
            dAccess.BeginTransaction()

            ' The POD staging list is read once before the loop, and the same first row drives
            ' sashidashi_kbn for every record.
            Dim dteT072PodStgTrx As DataTable = Entity.T070PodStg.GetPodStgList()
            Dim iCount As Integer = 0

            For Each obj As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData In lstModel
                '当日扱い分解除のみを実施し、そのほかの解除は行わない。
                '当日扱い分実行フラグがすでに0ならば0	1ならば0	2ならば1	のいずれか以外なら0
                Dim strJisTodoke As String = String.Empty
                Dim strJisIraisho As String = String.Empty
                Dim strJisHassou As String = String.Empty
                ' The JIS lookup writes into strJisTodoke. The header value is replaced only by an
                ' 11-character result that is not eleven zeros, so a failed lookup keeps the
                ' existing code.
                SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(obj.Head.todoke_kokyaku_tel, ""), Core.ReplaceNullValueAsString(obj.Head.todoke_kokyaku_adr1, ""), Core.ReplaceNullValueAsString(obj.Head.todoke_kokyaku_adr2, ""), Core.ReplaceNullValueAsString(obj.Head.todoke_kokyaku_adr3, ""), strJisTodoke)
                If strJisTodoke <> "" AndAlso strJisTodoke <> "00000000000" AndAlso strJisTodoke.Length = 11 Then
                    obj.Head.todoke_kokyaku_jis = strJisTodoke
                End If

                ' The same rule applies to the requester address: an empty, all-zero or wrongly
                ' sized result leaves goirai_kokyaku_jis unchanged.
                SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(obj.Head.goirai_kokyaku_tel, ""), Core.ReplaceNullValueAsString(obj.Head.goirai_kokyaku_adr1, ""), Core.ReplaceNullValueAsString(obj.Head.goirai_kokyaku_adr2, ""), Core.ReplaceNullValueAsString(obj.Head.goirai_kokyaku_adr3, ""), strJisIraisho)
                If strJisIraisho <> "" AndAlso strJisIraisho <> "00000000000" AndAlso strJisIraisho.Length = 11 Then
                    obj.Head.goirai_kokyaku_jis = strJisIraisho
                End If

                ' The shipper address follows the same rule, giving three independent lookups per
                ' record.
                SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(obj.Head.syuka_kokyaku_tel, ""), Core.ReplaceNullValueAsString(obj.Head.syuka_kokyaku_adr1, ""), Core.ReplaceNullValueAsString(obj.Head.syuka_kokyaku_adr2, ""), Core.ReplaceNullValueAsString(obj.Head.syuka_kokyaku_adr3, ""), strJisHassou)
                If strJisHassou <> "" AndAlso strJisHassou <> "00000000000" AndAlso strJisHassou.Length = 11 Then
                    obj.Head.syuka_kokyaku_jis = strJisHassou
                End If

                ' When the staging list is empty, sashidashi_kbn keeps whatever value the record
                ' already had.
                If dteT072PodStgTrx.Rows.Count > 0 Then
                    ' Only hasso_kbn "2" maps to "1"; "0", "1", "3" and any other value map to
                    ' "0".
                    Select Case DBHelper.GetString(dteT072PodStgTrx.Rows(0)("hasso_kbn"))
                        Case "0"
                            obj.Head.sashidashi_kbn = "0"
                        Case "1"
                            obj.Head.sashidashi_kbn = "0"
                        Case "2"
                            obj.Head.sashidashi_kbn = "1"
                        Case Else '3
                            obj.Head.sashidashi_kbn = "0"
                    End Select
                End If

                ' With collective cash-on-delivery, only the branch record numbered "1", or a
                ' record with no branch number, keeps its amounts. For example, with branches 1, 2
                ' and 3, branches 2 and 3 have all six amount fields set to "0", so the total is
                ' charged once.
                If obj.Head.hikikaekin_syuyaku_kbn = "1" And Not String.IsNullOrEmpty(obj.Head.yuso_kosu_eda_no) AndAlso obj.Head.yuso_kosu_eda_no <> "1" Then
                    '引換金集約処理を行い対象データ以外の枝番データの引換金関連データは「0」に更新する
                    obj.Head.daibiki_shinadai_kingaku = "0"             '代引商品代金
                    obj.Head.daibiki_shinashohizei_kingaku = "0"        '代引商品消費税金額
                    obj.Head.daibiki_shinakazei_kingaku = "0"           '代引商品課税金額
                    obj.Head.daibiki_shinainshizei_kingaku = "0"        '代引商品内消費税額
                    obj.Head.daibiki_shinasokin_amn = "0"               '商品送金額
                    obj.Head.daibiki_shinasokin_kingaku = "0"           '商品送金額
                End If

                ' These two fields are reset on every inserted record, whatever the screen
                ' supplied.
                obj.Head.input_hojo_kbn = "0"
                obj.Head.yoyaku_shikibetsu_cd = ""

                ' The CVS choice is read from argData, not obj, so every record generated from one
                ' input gets the same CVS settings.
                Select Case argData.Head.input_kbn
                    Case "7"
                        obj.Head.cvs_hanbetsu_cd = "0"
                        obj.Head.cvs_gyosya_cd = ""
                        obj.Head.cvs_cvs_cd = ""
                        obj.Head.cvs_tenpo_cd = ""

                    Case Else
                        ' Outside screen type 7, the CVS codes are carried over only when hanbetsu
                        ' is "6"; in every other case they are cleared and hanbetsu becomes "0".
                        If argData.Head.cvs_hanbetsu_cd = "6" Then
                            obj.Head.cvs_hanbetsu_cd = "6"
                            obj.Head.cvs_gyosya_cd = argData.Head.cvs_gyosya_cd
                            obj.Head.cvs_cvs_cd = argData.Head.cvs_cvs_cd
                            obj.Head.cvs_tenpo_cd = argData.Head.cvs_tenpo_cd
                        Else
                            obj.Head.cvs_hanbetsu_cd = "0"
                            obj.Head.cvs_gyosya_cd = ""
                            obj.Head.cvs_cvs_cd = ""
                            obj.Head.cvs_tenpo_cd = ""
                        End If
                End Select

                obj.Head.cvs_tenpo_nm = ""
                obj.Head.cvs_ninsho_no = ""

                ' The three header inserts and the detail insert all use dAccess inside the open
                ' transaction. An exception from any of them jumps to the Catch and rolls back
                ' every record inserted so far.
                Ent.InsertHeadData_1(dAccess, obj.Head) '登録
                Ent.InsertHeadData_2(dAccess, obj.Head) '登録
                Ent.InsertHeadData_3(dAccess, obj.Head) '登録

                Ent.InsertDetailData(dAccess, obj.Detail) '登録

                ' Records without a management number are skipped for auto-print and do not use up
                ' a sort_seq value.
                Dim strKanriNo As String = Core.ReplaceNullValueAsString(obj.Head.kanri_no, String.Empty).Trim
                If IsAutoPrint AndAlso String.IsNullOrEmpty(strKanriNo) = False Then
                    'データがある
                    dteT063WrkTblFwdDat.Rows.Add(SystemContext.MachineId, "420107H02P01V01_prt", iNo, obj.Head.kanri_no)
                    ' iNo increases only when a row is queued, so sort_seq runs 1, 2, 3 with no
                    ' gaps among the queued rows.
                    iNo += 1
                End If
                iCount += 1
            Next obj

            ' The save is skipped both when auto-print is off (the table is Nothing) and when no
            ' record had a management number.
            If dteT063WrkTblFwdDat IsNot Nothing AndAlso dteT063WrkTblFwdDat.Rows.Count > 0 Then
                dteT063WrkTblFwdDat.AcceptChanges()
                ' The process id passed here is the same one written into each row's process_id
                ' column.
                Entity.T070WrkTblFwdDat.UpdateT070WrkTblFwdDat(DataAccess.GetInstance(), dteT063WrkTblFwdDat, "420107H02P01V01_prt")
            End If

            '文字組合せカード対応
            If Core.ReplaceNullValueAsString(argData.Head.com_member_id, "").Trim = "" Then
                ' These IDs are filled in from SystemContext before the cash-on-delivery check,
                ' because screen type 7 looks up the member by these three values.
                argData.Head.com_member_id = SystemContext.ComMemberID
            End If
            If Core.ReplaceNullValueAsString(argData.Head.com_pc_id, "").Trim = "" Then
                argData.Head.com_pc_id = SystemContext.ComPcID
            End If
            If Core.ReplaceNullValueAsString(argData.Head.login_user_id, "").Trim = "" Then
                argData.Head.login_user_id = SystemContext.LoginUserID
            End If

            'End 文字組み合わせカード対応

            Dim dtSiten_cyokusetu As New DataTable
            ' These holders are passed to the BizCommon lookups below and are not read again in
            ' this method.
            Dim drMemberLinDic As DataRow = Nothing
            Dim dtOrder_Head As New DataTable
            Dim strREC_KANRI_NO As String = String.Empty
            Dim dtOrder_Detail As New DataTable
            Dim dtPost_Detail As New DataTable

            ' The records are already inserted at this point, so a failed check in any branch
            ' rolls them back rather than merely skipping the commit.
            Select Case argData.Head.input_kbn
                Case "1", "3", "2", "4"
                    ' A yubin_sbt value of "6" skips the cash-on-delivery check entirely and goes
                    ' straight to the commit.
                    If argData.Head.yubin_sbt = "6" Then
                        'VSNET障害#103：封書の場合代引金額不要
                    Else
                        '代引き会員区分　を抽出
                        If BizCommon.GetDaibikiKbnStandard(argData _
                                                           , drMemberLinDic _
                                                           , dtOrder_Head _
                                                           , strREC_KANRI_NO _
                                                           , 1) = False Then
                            ' The error is shown before the rollback, and the method returns False
                            ' without reaching the Catch.
                            MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                                       "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            dAccess.Rollback()
                            Return False
                        End If
                    End If

                ' Screen types 5 and 6 use the shipping-side lookup. Its failure handling matches
                ' the standard branch.
                Case "5", "6"
                    '代引き会員区分　を抽出
                    If BizCommon.GetDaibikiKbnSyukka(argData _
                                                     , drMemberLinDic _
                                                     , dtOrder_Head _
                                                     , strREC_KANRI_NO _
                                                     , 1) = False Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dAccess.Rollback()
                        Return False
                    End If

                Case "7"

                    ' For screen type 7, the member's linkage class decides which lookup runs. A
                    ' missing member row is treated as an error.
                    Dim drMemberDic As DataRow = Entity.T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, argData.Head.com_pc_id, argData.Head.login_user_id)

                    If Not drMemberDic Is Nothing Then

                        ' Class "1" uses the branch-direct lookup, which also fills
                        ' dtOrder_Detail.
                        If drMemberDic("siten_ren_kahi_kbn").ToString = "1" Then
                            '代引き会員区分(1:支店連携用) を抽出
                            If BizCommon.GetDaibikiKbnShitenCyokusetsu(argData _
                                                                       , drMemberLinDic _
                                                                       , dtOrder_Head _
                                                                       , dtOrder_Detail _
                                                                       , strREC_KANRI_NO _
                                                                       , 1) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dAccess.Rollback()
                                Return False
                            End If
                        ElseIf drMemberDic("siten_ren_kahi_kbn").ToString = "2" Then
                            '代引き会員区分(2:全国連携用) を抽出
                            If BizCommon.GetDaibikiKbnZenkoku(argData _
                                                              , drMemberLinDic _
                                                              , dtOrder_Head _
                                                              , dtOrder_Detail _
                                                              , dtPost_Detail _
                                                              , strREC_KANRI_NO _
                                                              , 1) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dAccess.Rollback()
                                Return False
                            End If
                        Else '「0」想定外
                            MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                       "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            dAccess.Rollback()
                            Return False
                        End If
                    Else
                        ' A trace entry is written only for a missing member row, not for an
                        ' unexpected linkage class.
                        WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                   "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dAccess.Rollback()
                        Return False
                    End If

                Case Else
                    ' Any input_kbn outside 1 to 7 is logged and rejected, which also undoes the
                    ' inserts already made.
                    WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                    MessageBox.Show(MessageManger.GetMessage("E0742019048"), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    dAccess.Rollback()
                    Return False
            End Select

            'コミット
            dAccess.Commit()

            ' This line is reached only after the commit, which follows a passing check in one of
            ' the branches above.
            retVal = True

        Catch ex As Exception
            ' Any exception in the Try, whether from numbering, the inserts, the forward-table
            ' save or the lookups, is logged, reported and rolled back.
            WriteErrLog.Write(ex, False)
            MessageBox.Show(MessageManger.GetMessage("E0742019013", "発送予定入力データ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'ロールバック
            dAccess.Rollback()
            retVal = False
        End Try

        Return retVal
    End Function

#End Region

#Region "・Private"

    ''' <summary>
    ''' 自動出力
    ''' </summary>
    Public Sub AutoPrint()

    End Sub


    ''' <summary>
    ''' INSERT用初期値設定
    ''' </summary>
    ''' <param name="dAccess"></param>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Private Sub InitModel(ByVal dAccess As DataAccess, ByRef argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal flg As Integer)
        ' kanri_no is the member ID, then the PC ID for screen type 5 or "0000" otherwise, then
        ' the next number for key "001" padded to 12 digits. For example, number 345 becomes
        ' 000000000345. Each call uses up a new number, so every generated record gets a distinct
        ' kanri_no.
        If argData.Head.input_kbn.Equals("5") Then
            argData.Head.kanri_no = SystemContext.ComMemberID + SystemContext.ComPcID + DBHelper.GetString(Entity.T070Numbering.GetNo("001")).PadLeft(12, "0"c)
        Else
            argData.Head.kanri_no = SystemContext.ComMemberID + "0000" + DBHelper.GetString(Entity.T070Numbering.GetNo("001")).PadLeft(12, "0"c)
        End If
        argData.Head.com_member_id = SystemContext.ComMemberID
        argData.Head.com_pc_id = SystemContext.ComPcID

        ' With flg 1, the creator login is overwritten with the current user; with any other
        ' value, the login already on the header is kept.
        If flg = 1 Then
            argData.Head.login_group_id = SystemContext.LoginGroupID
            argData.Head.login_user_id = SystemContext.LoginUserID
        End If

        ' The updater fields are always set to the current user, whatever flg is.
        argData.Head.koshin_login_group_id = SystemContext.LoginGroupID
        argData.Head.koshin_login_user_id = SystemContext.LoginUserID
        argData.Head.del_kbn = "0"
        ' The dates are stored as long date strings, so their format depends on the current
        ' culture.
        argData.Head.toroku_ymd = DateTime.Now.ToLongDateString
        argData.Head.koshin_ymd = DateTime.Now.ToLongDateString

        ' Each detail gets the header's keys, including the kanri_no set just above. This runs
        ' after the header fields are assigned, so the details always match their header.
        For Each detail As Entity.T070DpcPlnTrxBDw In argData.Detail
            detail.m_Detail.kanri_no = argData.Head.kanri_no
            detail.m_Detail.com_member_id = argData.Head.com_member_id
            detail.m_Detail.com_pc_id = argData.Head.com_pc_id
            detail.m_Detail.login_group_id = argData.Head.login_group_id
            detail.m_Detail.login_user_id = argData.Head.login_user_id
            detail.m_Detail.koshin_login_group_id = SystemContext.LoginGroupID
            detail.m_Detail.koshin_login_user_id = SystemContext.LoginUserID
            detail.m_Detail.toroku_ymd = DateTime.Now.ToLongDateString
            detail.m_Detail.koshin_ymd = DateTime.Now.ToLongDateString
        Next

    End Sub

    ''' <summary>
    ''' INSERT用初期値
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <param name="dr"></param>
    ''' <remarks></remarks>
    Private Sub InitInsertModelForTodokeGroup(ByRef argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, _
                                              ByVal dr As DataRow)

        ' When the group row is Nothing, the record keeps the delivery address it already had.
        If dr IsNot Nothing Then
            argData.Head.todoke_kokyaku_key_cd = DBHelper.GetString(dr("kokyaku_key_cd"))
            argData.Head.todoke_kokyaku_tel = DBHelper.GetString(dr("kokyaku_tel"))
            argData.Head.todoke_kokyaku_zip = DBHelper.GetString(dr("kokyaku_zip"))
            argData.Head.todoke_kokyaku_adr1 = DBHelper.GetString(dr("kokyaku_adr1"))
            argData.Head.todoke_kokyaku_adr2 = DBHelper.GetString(dr("kokyaku_adr2"))
            argData.Head.todoke_kokyaku_adr3 = DBHelper.GetString(dr("kokyaku_adr3"))
            argData.Head.todoke_kokyaku1_nm = DBHelper.GetString(dr("kokyaku1_nm"))
            argData.Head.todoke_kokyaku2_nm = DBHelper.GetString(dr("kokyaku2_nm"))
            argData.Head.todoke_keisho_kbn = DBHelper.GetString(dr("keisho_kbn"))
            argData.Head.todoke_mail1_adr = DBHelper.GetString(dr("mail1_adr"))
            argData.Head.todoke_mail2_adr = DBHelper.GetString(dr("mail2_adr"))
            argData.Head.todoke_kyokudome_kbn = DBHelper.GetString(dr("kyokudome_kbn"))
            argData.Head.todoke_haitatsumail_kbn = DBHelper.GetString(dr("haitatsumail_kbn"))
            argData.Head.todoke_saihaitatsumail_kbn = DBHelper.GetString(dr("saihaitatsumail_kbn"))

            ' The sort number is worked out only when none is present; a shiwake_no already on the
            ' record is kept.
            If argData.Head.shiwake_no = String.Empty Then
                If argData.Head.todoke_kokyaku_zip = String.Empty Then
                    ' A missing zip is first filled in by lookup from the telephone number and
                    ' address lines, because the sort-number search below is keyed on the zip.
                    SearchJisBridge.ShrJIS_GetZip(argData.Head.todoke_kokyaku_tel.Trim, argData.Head.todoke_kokyaku_adr1.Trim, argData.Head.todoke_kokyaku_adr2.Trim, argData.Head.todoke_kokyaku_adr3.Trim, argData.Head.todoke_kokyaku_zip)
                End If

                Dim dt As DataTable = T021SortNo.FindByPrimaryKey(argData.Head.todoke_kokyaku_zip)
                If dt.Rows.Count > 0 Then
                    ' shiwake_no is the three sort columns joined in order, and haiten_cd comes
                    ' from the same row.
                    argData.Head.shiwake_no = dt.Rows(0).Item("SrtNumTmnNum").ToString & dt.Rows(0).Item("SrtNumDlvStoNum").ToString & dt.Rows(0).Item("SrtNumDlvStoSrt").ToString
                    argData.Head.haiten_cd = dt.Rows(0).Item("DlvOBsCod").ToString
                Else
                    ' When no row matches the zip, both values are cleared rather than left partly
                    ' set.
                    argData.Head.shiwake_no = String.Empty
                    argData.Head.haiten_cd = String.Empty
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' INSERT用初期値
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <param name="yuso_kosu_eda_no"></param>
    ''' <param name="yuso_kosu_syuyaku_no"></param>
    ''' <remarks></remarks>
    Private Sub InitInsertModelForYusoKosu(ByRef argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, _
                                           ByVal yuso_kosu_eda_no As String, _
                                           ByVal yuso_kosu_syuyaku_no As String)

        ' Sets only the branch number and the collective number; all other header fields are left
        ' as they are.
        argData.Head.yuso_kosu_eda_no = yuso_kosu_eda_no
        argData.Head.yuso_kosu_syuyaku_no = yuso_kosu_syuyaku_no

    End Sub


    ''' <summary>
    ''' 頭地区別取りまとめ配達がある
    ''' 送り個数が1以下の場合、生成するリストを返す
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Private Sub SetListForTodokeGroup(ByVal dAccess As DataAccess, ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData, _
                                      ByRef lstModel As List(Of Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData), ByVal flg As Integer)

        Dim dt As DataTable = Nothing
        ' Each member of the delivery group becomes one record addressed to that member.
        dt = EntT070GrpDlivryPlcMst.GetKokyakuGroupDetailData(dAccess, argData.Head.todoke_group_cd)

        ' A single batch number from key "009" is drawn once per call and set on argData before
        ' the loop, so every record built from argData's header carries the same batch number.
        Dim todoke_group_bat_no As String = DBHelper.GetString(Entity.T070Numbering.GetNo("009"))
        argData.Head.todoke_group_bat_no = todoke_group_bat_no

        ' An empty group adds nothing to lstModel, so InsertData inserts no records yet still runs
        ' the cash-on-delivery check and commits.
        If dt.Rows.Count > 0 Then
            For Each dr As DataRow In dt.Rows
                Dim model As New Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
                model.Head = argData.Head

                ' The details are copied with CopyModel into a new list for each record, so
                ' InitModel can set per-record keys on them.
                model.Detail = New System.Collections.ArrayList
                For Each row As Entity.T070DpcPlnTrxBDw In argData.Detail
                    Dim detail As New Entity.T070DpcPlnTrxBDw
                    detail.m_Detail = row.CopyModel(row.m_Detail)
                    model.Detail.Add(detail)
                Next
                '取得データを入力欄にセットする
                InitModel(dAccess, model, flg)
                InitInsertModelForTodokeGroup(model, dr)
                lstModel.Add(model)

            Next
        End If

    End Sub


#End Region


End Class
