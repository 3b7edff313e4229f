Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Global.jp.pelrora.LabelPrintClient.Z02I01V01

    ''' <summary>
    ''' センター連携（作業テーブルに登録した発送予定データをセンターに送り、センターの応答を受ける）
    ''' </summary>
    Public Class CenterServiceAction

        ''' <summary>
        ''' 実行する連携（True にしたものをセンターに依頼する）
        ''' </summary>
        Public Class ExecuteFlg
            ''' <summary>ゆうパック予約</summary>
            Public YUPAC_YOYAKU As Boolean
            ''' <summary>郵便予約</summary>
            Public YUBIN_YOYAKU As Boolean
            ''' <summary>メール連携</summary>
            Public MAIL_RENKEI As Boolean
            ''' <summary>出荷先連携（出荷元から送信）</summary>
            Public SYUKKASAKI_RENKEI_MOTO_SEND As Boolean
            ''' <summary>出荷先連携（受信）</summary>
            Public SYUKKASAKI_RENKEI_RECV As Boolean
            ''' <summary>支店連携</summary>
            Public SHITEN_RENKEI As Boolean
        End Class

        ''' <summary>センターに送る列（送信する行の並び）</summary>
        Private Shared ReadOnly SEND_COLUMNS As String() = {
            "h1.kanri_no", "h1.meisai_no", "h1.meisai_eda_no", "h1.print_no", "h1.tsuiseki_no", "h1.yubin_sbt",
            "h1.todoke_kokyaku_zip", "h1.todoke_kokyaku_adr1", "h1.todoke_kokyaku_adr2", "h1.todoke_kokyaku_adr3",
            "h1.todoke_kokyaku1_nm", "h1.todoke_kokyaku2_nm", "h1.todoke_kokyaku_tel", "h1.todoke_mail1_adr",
            "h1.goirai_kokyaku_zip", "h1.goirai_kokyaku_adr1", "h1.goirai_kokyaku_adr2", "h1.goirai_kokyaku_adr3",
            "h1.goirai_kokyaku1_nm", "h1.goirai_kokyaku2_nm", "h1.goirai_kokyaku_tel",
            "h2.kiji1_nm", "h2.kiji2_nm", "h2.yuso_kosu",
            "h3.unchin_amn", "h3.daibiki_shinadai_kingaku", "h3.ryosyu_amn", "h3.input_kbn"}

        ''' <summary>
        ''' [機能]  センター連携を実行します
        ''' </summary>
        ''' <param name="flg">実行する連携</param>
        ''' <param name="loginUserId">ログインユーザID</param>
        ''' <param name="processId">処理ID（この端末の作業テーブル T070WrkTblFwdDat に、この処理IDで登録した管理番号を送る）</param>
        ''' <param name="msg">異常のときのメッセージ</param>
        ''' <returns>True:正常（送るものが無いときも。前の送信のエラーファイルを消す）／False:異常（エラーファイルを書く）</returns>
        Public Shared Function ExecuteCenterLinkageAction(ByVal flg As ExecuteFlg, ByVal loginUserId As String, ByVal processId As String, ByRef msg As String) As Boolean
            ' The action names are joined in the fixed order of these checks, so setting only
            ' YUPAC_YOYAKU and MAIL_RENKEI sends "YUPAC_YOYAKU,MAIL_RENKEI". With no flag set, the
            ' method returns True before reading the database, and msg is left as it was.
            Dim actions As New List(Of String)
            If flg.YUPAC_YOYAKU Then actions.Add("YUPAC_YOYAKU")
            If flg.YUBIN_YOYAKU Then actions.Add("YUBIN_YOYAKU")
            If flg.MAIL_RENKEI Then actions.Add("MAIL_RENKEI")
            If flg.SYUKKASAKI_RENKEI_MOTO_SEND Then actions.Add("SYUKKASAKI_RENKEI_MOTO_SEND")
            If flg.SYUKKASAKI_RENKEI_RECV Then actions.Add("SYUKKASAKI_RENKEI_RECV")
            If flg.SHITEN_RENKEI Then actions.Add("SHITEN_RENKEI")
            If actions.Count = 0 Then
                Return True
            End If

            ' A failure while reading is logged, turned into the fetch-failure message, and
            ' written to the "linkage" error file with the exception text.
            Dim dt As DataTable
            Try
                dt = SelectSendData(processId)
            Catch ex As Exception
                ' 処理アプリ異常
                WriteErrLog.Write(ex, False)
                msg = MessageManger.GetMessage("E0742019033", "センター連携データの取得")
                CenterClient.WriteErrorFile(CenterClient.RETURN_CD_ERROR, "linkage", ex.Message)
                Return False
            End Try
            ' An empty result also counts as success. Nothing is sent, and this return comes
            ' before DeleteErrorFiles is reached.
            If dt.Rows.Count = 0 Then
                Return True
            End If

            Dim body As New StringBuilder
            CenterClient.AppendItem(body, "action", String.Join(",", actions))
            CenterClient.AppendItem(body, "member", SystemContext.ComMemberID.Trim)
            CenterClient.AppendItem(body, "pc", SystemContext.ComPcID.Trim)
            CenterClient.AppendItem(body, "user", loginUserId.Trim)
            CenterClient.AppendItem(body, "machine", SystemContext.MachineId)
            CenterClient.AppendItem(body, "process", processId)
            ' Substring(3) removes the three-character alias, so "h1.kanri_no" becomes "kanri_no".
            ' The header therefore lists the same 28 names, in the same order, as the values in
            ' each row.
            CenterClient.AppendRow(body, "columns", SEND_COLUMNS.Select(Function(c) c.Substring(3)))
            ' The query returns sort_seq followed by the 28 SEND_COLUMNS, so each row carries 29
            ' values. Skip(1) leaves the 28 that match the header. Every value goes through
            ' DBHelper.GetString and is trimmed before it is appended.
            For Each row As DataRow In dt.Rows
                ' 先頭の列（sort_seq）は送らない
                CenterClient.AppendRow(body, "row", row.ItemArray.Skip(1).Select(Function(v) DBHelper.GetString(v).Trim))
            Next

            ' No Try surrounds Send, so any exception it throws passes straight to the caller.
            Dim answer As Dictionary(Of String, String) = CenterClient.Send("linkage", body)
            ' Any ReturnCD other than RETURN_CD_OK is a failure. The center's ErrorInfo becomes
            ' msg and is written to the error file together with that code.
            If answer("ReturnCD") <> CenterClient.RETURN_CD_OK Then
                msg = answer("ErrorInfo")
                CenterClient.WriteErrorFile(answer("ReturnCD"), "linkage", answer("ErrorInfo"))
                Return False
            End If

            ' Error files are removed only here, after the center has answered OK.
            CenterClient.DeleteErrorFiles()
            Return True
        End Function

        ''' <summary>
        ''' 作業テーブルの並び（sort_seq）順に、送る発送予定データを取得する（削除したものは除く）
        ''' </summary>
        Private Shared Function SelectSendData(ByVal processId As String) As DataTable
            Dim tb As New DataTable
            Dim sbSQL As New StringBuilder
            ' sort_seq must stay the first selected column, because the caller drops exactly one
            ' leading value from each row.
            sbSQL.AppendLine(" SELECT wrk.sort_seq, " & String.Join(", ", SEND_COLUMNS))
            sbSQL.AppendLine(" FROM T070WrkTblFwdDat wrk ")
            ' value01 of the work table holds the kanri_no. These are inner joins, so a record
            ' that lacks a matching header 2 or header 3 row is not sent.
            sbSQL.AppendLine(" INNER JOIN T070DpcPlnTrxHer_1 h1 ON h1.kanri_no = wrk.value01 ")
            sbSQL.AppendLine(" INNER JOIN T070DpcPlnTrxHer_2 h2 ON " & JoinKeys("h2"))
            sbSQL.AppendLine(" INNER JOIN T070DpcPlnTrxHer_3 h3 ON " & JoinKeys("h3"))
            ' Both filters are bound as parameters. They limit the rows to those this machine
            ' registered under the given processId.
            sbSQL.AppendLine(" WHERE wrk.machine_id = :machine_id ")
            sbSQL.AppendLine(" AND wrk.process_id = :process_id ")
            sbSQL.AppendLine(" AND h3.del_kbn = '0' ")
            ' Within one sort_seq, rows are ordered by meisai_no and then meisai_eda_no, so the
            ' detail lines of a record go out in sequence.
            sbSQL.AppendLine(" ORDER BY wrk.sort_seq, h1.meisai_no, h1.meisai_eda_no ")

            ' Using disposes the query even when Fill throws. The exception then reaches the Catch
            ' in ExecuteCenterLinkageAction.
            Using pQuery As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("machine_id", SystemContext.MachineId)
                pQuery.SetString("process_id", processId)
                pQuery.Fill(tb)
            End Using
            Return tb
        End Function

        ''' <summary>
        ''' ヘッダー2・3を T070DpcPlnTrxHer_1（h1）に結ぶ条件
        ''' </summary>
        Private Shared Function JoinKeys(ByVal alias_ As String) As String
            ' JoinKeys("h2") yields "h2.com_member_id = h1.com_member_id AND h2.com_pc_id =
            ' h1.com_pc_id AND … AND h2.meisai_eda_no = h1.meisai_eda_no", seven equalities in
            ' total. The alias is inserted into the SQL text as it stands.
            Dim keys As New List(Of String)
            For Each key As String In {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", "meisai_eda_no"}
                keys.Add(alias_ & "." & key & " = h1." & key)
            Next
            Return String.Join(" AND ", keys)
        End Function

    End Class

End Namespace
