' Saves an edited shipment record when the update button is clicked, replacing its stored header
' and detail rows with freshly inserted ones. First, outside any transaction, it reads the
' existing header rows for the record's group and rebuilds the class field lstModel with every
' record to be written. Then, inside one transaction on the shared DataAccess instance, it updates
' the delete flag on those old rows and inserts each model's header and detail rows. It also
' checks the cash-on-delivery settings for the screen's input kind and commits only if that check
' passes. Any failed check or exception rolls back, shows an error box and returns False.
#Region "Imports"

Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constant
Imports Byd.Connection
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz

#End Region

''' --------------------------------------------------
''' <summary>
''' サービス unit for 発送個数
''' </summary>
''' <remarks>ユースケース単位のサービスを管理する
''' </remarks>
''' --------------------------------------------------
Partial Public Class ServiceBase

#Region "メンバー変数"
#End Region

#Region "メソッド"

#Region "Privateメソッド"
#End Region

#Region "Protectedメソッド"
#Region "登録更新"
    ''' --------------------------------------------------
    ''' <summary>
    ''' 更新
    '''  Updateボタン　Click時
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------
    Protected Function UpdateData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean

        ' Becomes True only after Commit, so False means nothing from this call was committed.
        Dim ret As Boolean = False

        ' The same dao is passed to every Ent insert and BizCommon call below, so all of them join
        ' the transaction begun later and are undone together on Rollback.
        Dim dao As DataAccess = DataAccess.GetInstance()

        '090.発送予定入力データ_Hテーブルの削除区分を0から1へ変更する
        Dim dt As New DataTable
        ' lstModel is a field, not a local, and is replaced on every call, so records left from a
        ' previous update never carry over.
        lstModel = New List(Of T070DpcPlnTrxHer.T070DpcPlnTrxData)

#Region "削除フラグを０から１へ"

        Dim ySoKosu As Integer = DBHelper.GetInt(argData.Head.yuso_kosu)

        ' With a count of 2 or more, the group code does not change the path: both branches pick
        ' the header source the same way and expand the list with SetListForYusoKosu.
        If ySoKosu >= 2 And argData.Head.todoke_group_cd = "" Then
            '登録データの運送個数が２以上で送り先区分のグループコードがない場合
            If argData.Head.yuso_kosu_syuyaku_no <> "" Then
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, True)
            Else
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromKanriNo(argData.Head.kanri_no, True)
            End If

            '運送個数によるリスト作成
            SetListForYusoKosu(dao, argData, lstModel, ySoKosu, 2)

        ElseIf ySoKosu >= 2 And argData.Head.todoke_group_cd <> "" Then
            '登録データの運送個数が２以上で送り先区分のグループコードがある場合
            If argData.Head.yuso_kosu_syuyaku_no <> "" Then
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, True)
            Else
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromKanriNo(argData.Head.kanri_no, True)
            End If

            '運送個数によるリスト作成
            SetListForYusoKosu(dao, argData, lstModel, ySoKosu, 2)

        ElseIf ySoKosu < 2 And argData.Head.todoke_group_cd <> "" Then
            '登録データの運送個数が２未満で送り先区分のグループコードがある場合

            'ヘッダー
            dt = EntTemplate.SelectHeadDataFromTodokeGroupBatNo(argData.Head.todoke_group_bat_no, True)

            'グループコードによるリスト作成
            SetListForTodokeGroup(dao, argData, lstModel, 2)

        Else
            '登録データの運送個数が２未満で送り先区分のグループコードがない場合

            If argData.Head.yuso_kosu_syuyaku_no <> "" Then
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromYusoKosuSyuyakuNo(argData.Head.yuso_kosu_syuyaku_no, True)
            Else
                'ヘッダー
                dt = EntTemplate.SelectHeadDataFromKanriNo(argData.Head.kanri_no, True)
            End If

            ' With a count under 2 and no group, no expansion takes place: argData itself is
            ' prepared and becomes the single entry in lstModel.
            InitModel(dao, argData, 2)
            InitInsertModelForYusoKosu(argData, "", "")
            lstModel.Add(argData)

        End If

#End Region

        '削除区分の更新
        Try
            ' The old header rows in dt were read before this point, so the flag update applies to
            ' rows as they were when the list was built.
            dao.BeginTransaction()

            '画面で選択している全部のデータがない場合に登録データだけを更新
            Ent.UpdateDelKbn(dao, dt)

#Region "090.発送予定入力データ_Hテーブルの削除区分を1から0、050.発送予定入力データ_Pテーブル、100.発送予定入力データ_Dテーブルの登録"

            '050.発送予定入力データ_Pテーブルのデータを取得する

            Dim dtHasso As DataTable = T070PodStg.GetPodStgList()

            'tempは処理件数（「まとめ作成する」場合、最初以外のデータの判定に使用する）
            Dim temp As Integer = 0

            ' Each model gets its own JIS lookups, sending-type mapping and insert, and temp
            ' counts the models already written.
            For Each mdl As T070DpcPlnTrxHer.T070DpcPlnTrxData In lstModel

                '登録される送付先住所JIS関数を変換する
                Dim nowjis As String = String.Empty
                ' nowjis receives the lookup result through its argument. The stored code is
                ' replaced only by a nonblank result of exactly 11 characters that is not eleven
                ' zeros, so "12345678901" is stored, while "1234" or an empty result keeps the
                ' existing value.
                SearchJisBridge.ShrJIS_GetJis(
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.todoke_kokyaku_tel, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.todoke_kokyaku_adr1, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.todoke_kokyaku_adr2, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.todoke_kokyaku_adr3, ""),
                    nowjis)
                If Not String.IsNullOrEmpty(nowjis) Then
                    If nowjis <> "00000000000" Then
                        If nowjis.Length = 11 Then
                            mdl.Head.todoke_kokyaku_jis = nowjis
                        End If
                    End If
                End If

                '登録される依頼主住所JIS関数を変換する
                nowjis = String.Empty
                ' Same rule as the delivery address, applied to the requester's address.
                SearchJisBridge.ShrJIS_GetJis(
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.goirai_kokyaku_tel, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.goirai_kokyaku_adr1, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.goirai_kokyaku_adr2, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.goirai_kokyaku_adr3, ""),
                    nowjis)
                If Not String.IsNullOrEmpty(nowjis) Then
                    If nowjis <> "00000000000" Then
                        If nowjis.Length = 11 Then
                            mdl.Head.goirai_kokyaku_jis = nowjis
                        End If
                    End If
                End If

                '登録される出荷先住所JIS関数を変換する
                nowjis = String.Empty
                ' Same rule again, for the shipping-origin address.
                SearchJisBridge.ShrJIS_GetJis(
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.syuka_kokyaku_tel, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.syuka_kokyaku_adr1, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.syuka_kokyaku_adr2, ""),
                    Utility.Core.ReplaceNullValueAsString(mdl.Head.syuka_kokyaku_adr3, ""),
                    nowjis)
                If Not String.IsNullOrEmpty(nowjis) Then
                    If nowjis <> "00000000000" Then
                        If nowjis.Length = 11 Then
                            mdl.Head.syuka_kokyaku_jis = nowjis
                        End If
                    End If
                End If


                '050.発送予定入力データ_Pテーブルに存在する場合、当該レコードの発送区分を取得し
                '090.発送予定入力データ_Hテーブルの発送区分に転送する
                '00:発行あり（見積り未提供）
                '01:発行あり（見積り提供後利用）　　→　0
                '02:発行なし　→　1

                If dtHasso.Rows.Count > 0 Then
                    ' Only the first row of dtHasso is read, so every model gets the same value.
                    ' "2" maps to "1", while "0", "1" and any other value map to "0". An empty
                    ' table leaves sashidashi_kbn as it was.
                    If DBHelper.GetString(dtHasso.Rows(0)("hasso_kbn")) = "0" Then
                        mdl.Head.sashidashi_kbn = "0"
                    ElseIf DBHelper.GetString(dtHasso.Rows(0)("hasso_kbn")) = "1" Then
                        mdl.Head.sashidashi_kbn = "0"
                    ElseIf DBHelper.GetString(dtHasso.Rows(0)("hasso_kbn")) = "2" Then
                        mdl.Head.sashidashi_kbn = "1"
                    Else
                        mdl.Head.sashidashi_kbn = "0"
                    End If
                End If

                '「まとめ作成有無」が「まとめ作成する」の場合、最初以外は代引き価格を0にする
                If argData.Head.hikikaekin_syuyaku_kbn = "1" And temp > 0 Then
                    ' When the setting is "1", the first model keeps its cash-on-delivery amounts
                    ' and later ones are zeroed. With three models, temp is 0, 1 and 2, so only
                    ' the second and third are cleared.
                    mdl.Head.daibiki_shinadai_kingaku = "0"        '102.代引き品代金額
                    mdl.Head.daibiki_shinashohizei_kingaku = "0"        '103.代引き品消費税金額 
                    mdl.Head.daibiki_shinakazei_kingaku = "0"        '104.代引き品可算税金額
                    mdl.Head.daibiki_shinainshizei_kingaku = "0"        '105.代引き品印紙税金額
                    mdl.Head.daibiki_shinasokin_amn = "0"        '106.代引き品組数量
                    mdl.Head.daibiki_shinasokin_kingaku = "0"        '107.代引き品送金額
                End If

                '「入力補助区分」
                'Copy時にkbn=1の時Insertは3にする
                If mdl.Head.input_hojo_kbn.Equals("1") Then
                    ' Both "1" and "2" become "3", "3" is kept, and any other value becomes "0". A
                    ' Nothing value throws on Equals, which the Catch turns into a rollback.
                    mdl.Head.input_hojo_kbn = "3"
                ElseIf mdl.Head.input_hojo_kbn.Equals("2") Then
                    mdl.Head.input_hojo_kbn = "3"
                ElseIf mdl.Head.input_hojo_kbn.Equals("3") Then
                    'OK
                Else
                    mdl.Head.input_hojo_kbn = "0"
                End If

                '090.発送予定入力データ_Hテーブル
                Ent.InsertHeadData_1(dao, mdl.Head)
                ' The header is written in three successive insert calls, and the detail rows
                ' follow. Everything stays in the one transaction, so a later failure removes them
                ' too.
                Ent.InsertHeadData_2(dao, mdl.Head)
                Ent.InsertHeadData_3(dao, mdl.Head)

                '100.発送予定入力データ_Dテーブル
                Ent.InsertDetailData(dao, mdl.Detail)

                ' Incremented only after a model's inserts run, so the first model always sees
                ' temp = 0.
                temp += 1

            Next

#End Region

#Region "所内コード-会員ID-パソコンID-ログインユーザIDを取得して代入するか？"
            ' Blank or whitespace identifiers are filled from SystemContext. These happen after
            ' the inserts, so they affect the lookups below, such as the case "7" search, rather
            ' than the rows already written.
            If Utility.Core.ReplaceNullValueAsString(argData.Head.com_member_id, "").Trim() = "" Then
                '会員ID
                argData.Head.com_member_id = SystemContext.ComMemberID
            End If
            If Utility.Core.ReplaceNullValueAsString(argData.Head.com_pc_id, "").Trim() = "" Then
                'パソコンID
                argData.Head.com_pc_id = SystemContext.ComPcID
            End If
            If Utility.Core.ReplaceNullValueAsString(argData.Head.login_user_id, "").Trim() = "" Then
                'ログインユーザID
                argData.Head.login_user_id = SystemContext.LoginUserID
            End If
#End Region

#Region "代引き区分別　費用項目の補正処理"
            '代引き区分別　費用項目の補正処理
            '[入力区分]によって、処理が決められる。 [追加]
            '①"1:定型登録・定型更新"の場合

            Dim daibikiSysControl As New DataTable
            ' daibikiRow and the tables below are filled through the BizCommon calls' arguments.
            ' Only a False return is acted on here.
            Dim daibikiRow As DataRow = Nothing
            Dim daibikiHymKomoku As New DataTable
            Dim giraiNo As String = String.Empty
            Dim shousaiData As New DataTable
            Dim shitenRenRow As DataRow
            Dim zenkokuRenRowB As New DataTable


            ' The inserts above have already run, so a failure in any branch must call Rollback to
            ' discard them before returning False.
            Select Case argData.Head.input_kbn
                ' For these input kinds, a yubin_sbt of "6" skips the lookup entirely and the
                ' method proceeds to commit.
                Case "1", "3", "2", "4"

                    '"1:定型登録・定型更新"の場合、
                    If argData.Head.yubin_sbt <> "6" Then
                        '2:主管支店：TBL[r_all.m_daibiki_kbn]を検索する
                        If BizCommon.GetDaibikiKbnStandard(argData, daibikiRow, daibikiHymKomoku, giraiNo, BizCommon.GETKIND.Touroku) = False Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            dao.Rollback()
                            Return False
                        End If
                    End If

                ' Input kinds "5" and "6" always run the shipping-side lookup, with no yubin_sbt
                ' exception.
                Case "5", "6"
                    If BizCommon.GetDaibikiKbnSyukka(argData, daibikiRow, daibikiHymKomoku, giraiNo, BizCommon.GETKIND.Touroku) = False Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dao.Rollback()
                        Return False
                    End If

                    '支店から登録
                Case "7"
                    ' The member row found for the three identifiers decides which lookup runs.
                    ' siten_ren_kahi_kbn "1" uses the branch-direct lookup and "2" the nationwide
                    ' one.
                    shitenRenRow = T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, _
                                                                         argData.Head.com_pc_id, _
                                                                         argData.Head.login_user_id)
                    If shitenRenRow IsNot Nothing Then
                        If shitenRenRow("siten_ren_kahi_kbn").ToString() = "1" Then
                            If BizCommon.GetDaibikiKbnShitenCyokusetsu(argData, daibikiRow, daibikiHymKomoku, shousaiData, giraiNo, BizCommon.GETKIND.Touroku) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dao.Rollback()
                                Return False
                            End If
                        ElseIf shitenRenRow("siten_ren_kahi_kbn").ToString() = "2" Then
                            If BizCommon.GetDaibikiKbnZenkoku(argData, daibikiRow, daibikiHymKomoku, shousaiData, zenkokuRenRowB, giraiNo, BizCommon.GETKIND.Touroku) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dao.Rollback()
                                Return False
                            End If
                        Else
                            ' Any other siten_ren_kahi_kbn value is treated as a failure, just
                            ' like a failed lookup.
                            MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            dao.Rollback()
                            Return False
                        End If
                    Else
                        ' A missing member row is logged as a logic inconsistency before the same
                        ' error box and rollback.
                        WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        dao.Rollback()
                        Return False
                    End If

                ' An input_kbn outside "1" to "7" is logged and rejected, so unknown screens never
                ' commit.
                Case Else
                    WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                    MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    dao.Rollback()
                    Return False
            End Select

#End Region

            ' Reached only when the matching case raised no failure. This is the sole path that
            ' returns True.
            dao.Commit()
            ret = True
        Catch ex As Exception
            ' Any exception from the flag update, the inserts or the lookups ends here. It is
            ' logged, reported with the table name, and rolled back.
            WriteErrLog.Write(ex, False)
            MessageBox.Show(MessageManger.GetMessage("E0742019013", "発送予定入力データ"), "情報",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            dao.Rollback()
            Return False
        End Try

        ' Only reached after a successful commit, since every failure path returns False earlier.
        Return ret

    End Function
#End Region

#End Region

#End Region

End Class
