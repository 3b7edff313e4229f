Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 排他制御クラス
    ''' </summary>
    ''' <remarks>
    ''' A lock is one T070XclCtl row per program and record key (pg_id, key1, key2). Its holder is the
    ''' machine and the login (member, PC, user) that took it; while it exists, any other holder is refused.
    ''' Locks are written on their own connection and committed at once, so other machines see them.
    ''' </remarks>
    Public Class T070XclCtl

        ''' <summary>
        ''' レコードをロックする
        ''' </summary>
        ''' <param name="argPgId">プログラムID</param>
        ''' <param name="argEntryType">入力種別（UnLockRec で解除する単位）</param>
        ''' <param name="argLockKbn">ロック区分</param>
        ''' <param name="argKey1">キー1</param>
        ''' <param name="argKey2">キー2</param>
        ''' <param name="argMsg">ロックできない時のメッセージ</param>
        ''' <returns>True:ロックした（すでに自分が保持している時も True）／False:他の保持者がいる</returns>
        Public Shared Function LockRec(ByVal argPgId As String, ByVal argEntryType As String, ByVal argLockKbn As String, _
                                       ByVal argKey1 As String, ByVal argKey2 As String, ByRef argMsg As String) As Boolean
            ' Each call opens its own DataAccess and its own transaction. Every path below ends
            ' it: rollback when a row already exists, commit after the insert, and rollback in
            ' Catch.
            Dim dAccess As DataAccess = Z01I01V01.Connection.ConnectionUtility.GetDataAccessAlone
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            ' The message is cleared first, so a True result always comes with an empty argMsg.
            argMsg = String.Empty
            Try
                dAccess.BeginTransaction()

                ' The lookup matches pg_id, key1 and key2 only. A lock taken under another
                ' entry_type or lock_kbn still blocks the same key.
                sbSQL.AppendLine(" SELECT * ")
                sbSQL.AppendLine(" FROM T070XclCtl ")
                sbSQL.AppendLine(" WHERE pg_id = :pg_id ")
                sbSQL.AppendLine(" AND key1 = :key1 ")
                sbSQL.AppendLine(" AND key2 = :key2 ")
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("pg_id", argPgId)
                pQuery.SetString("key1", argKey1)
                pQuery.SetString("key2", argKey2)
                ' Only the first matching row is examined. No row means the key is free and the
                ' insert below runs.
                Dim lockRow As DataRow = pQuery.GetFirstRow
                ' pQuery is disposed and set to Nothing here, so Finally only disposes the insert
                ' query, and only if one was created.
                pQuery.Dispose()
                pQuery = Nothing

                If lockRow IsNot Nothing Then
                    ' Nothing was written, so the transaction is rolled back before either return.
                    dAccess.Rollback()
                    ' If this machine and login already hold the row, the call succeeds without
                    ' inserting again. Repeated LockRec calls for the same key from the same
                    ' holder therefore return True, and lock_ymd keeps the time of the first lock.
                    If IsHolder(lockRow) Then
                        Return True
                    End If
                    ' The refusal names the holder's machine_id, trimmed of padding.
                    argMsg = "他の端末（" & DBHelper.GetString(lockRow("machine_id")).Trim & "）で編集中のデータのため、更新できません。"
                    Return False
                End If

                ' A new builder is needed because the previous one still holds the SELECT text.
                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine(" INSERT INTO T070XclCtl ( ")
                sbSQL.AppendLine("  pg_id, key1, key2, entry_type, lock_kbn, machine_id ")
                sbSQL.AppendLine(" ,com_member_id, com_pc_id, login_group_id, login_user_id, lock_ymd ")
                sbSQL.AppendLine(" ) VALUES ( ")
                sbSQL.AppendLine("  :pg_id, :key1, :key2, :entry_type, :lock_kbn, :machine_id ")
                sbSQL.AppendLine(" ,:com_member_id, :com_pc_id, :login_group_id, :login_user_id, :lock_ymd ")
                sbSQL.AppendLine(" ) ")
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("pg_id", argPgId)
                pQuery.SetString("key1", argKey1)
                pQuery.SetString("key2", argKey2)
                pQuery.SetString("entry_type", argEntryType)
                pQuery.SetString("lock_kbn", argLockKbn)
                ' machine_id, com_member_id, com_pc_id and login_user_id written here are what
                ' IsHolder and UnLockRec compare later. login_group_id is stored but neither of
                ' them compares it.
                pQuery.SetString("machine_id", SystemContext.MachineId)
                pQuery.SetString("com_member_id", SystemContext.ComMemberID)
                pQuery.SetString("com_pc_id", SystemContext.ComPcID)
                pQuery.SetString("login_group_id", SystemContext.LoginGroupID)
                pQuery.SetString("login_user_id", SystemContext.LoginUserID)
                ' lock_ymd is taken from this client's local clock.
                pQuery.SetDate("lock_ymd", DateTime.Now)
                pQuery.ExecuteNoQuery()

                ' Only after this commit does the row become visible to other machines. Until then
                ' a concurrent insert of the same key would meet it as a duplicate.
                dAccess.Commit()
                Return True
            Catch ex As Exception
                ' A second holder inserting the same key at the same moment ends here (duplicate key).
                Utility.WriteErrLog.Write(ex, False)
                ' The insert is rolled back and False is returned with a generic message. This
                ' includes a lost race on the same key, so in that case the caller gets no holder
                ' machine name.
                dAccess.Rollback()
                argMsg = "データのロックに失敗しました。"
                Return False
            Finally
                ' pQuery is still set here only when the INSERT query was created.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' この端末・ログインが保持するロックを解除する
        ''' </summary>
        ''' <param name="argPgId">プログラムID</param>
        ''' <param name="argEntryType">入力種別</param>
        ''' <param name="argMsg">解除できない時のメッセージ</param>
        ''' <returns>True:解除した（保持していない時も True）／False:失敗</returns>
        Public Shared Function UnLockRec(ByVal argPgId As String, ByVal argEntryType As String, ByRef argMsg As String) As Boolean
            ' The delete runs in its own transaction, separate from any transaction the caller has
            ' open.
            Dim dAccess As DataAccess = Z01I01V01.Connection.ConnectionUtility.GetDataAccessAlone
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            argMsg = String.Empty
            ' The delete filters on pg_id and entry_type, not key1 or key2. One call frees every
            ' lock this holder has under that program and entry type; for example, two records
            ' locked with the same entry_type are both released.
            sbSQL.AppendLine(" DELETE FROM T070XclCtl ")
            sbSQL.AppendLine(" WHERE pg_id = :pg_id ")
            sbSQL.AppendLine(" AND entry_type = :entry_type ")
            sbSQL.AppendLine(" AND machine_id = :machine_id ")
            ' RTRIM on both sides lets space-padded stored values match the context values, in
            ' line with the Trim in IsHolder. machine_id is compared as stored, without RTRIM.
            sbSQL.AppendLine(" AND RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            sbSQL.AppendLine(" AND RTRIM(login_user_id) = RTRIM(:login_user_id) ")
            Try
                dAccess.BeginTransaction()
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("pg_id", argPgId)
                pQuery.SetString("entry_type", argEntryType)
                pQuery.SetString("machine_id", SystemContext.MachineId)
                pQuery.SetString("com_member_id", SystemContext.ComMemberID)
                pQuery.SetString("com_pc_id", SystemContext.ComPcID)
                pQuery.SetString("login_user_id", SystemContext.LoginUserID)
                pQuery.ExecuteNoQuery()
                dAccess.Commit()
                ' Success does not depend on a row being deleted; deleting zero rows also returns
                ' True.
                Return True
            Catch ex As Exception
                Utility.WriteErrLog.Write(ex, False)
                ' A failed delete is rolled back, logged and reported as False with argMsg set.
                dAccess.Rollback()
                argMsg = "データのロック解除に失敗しました。"
                Return False
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' ロック行の保持者がこの端末・ログインかを判定する
        ''' </summary>
        Private Shared Function IsHolder(ByVal lockRow As DataRow) As Boolean
            ' All four identity fields must match after trimming both sides. login_group_id is not
            ' compared, so the same user on the same PC and machine counts as the holder under any
            ' group.
            Return DBHelper.GetString(lockRow("machine_id")).Trim = SystemContext.MachineId.Trim _
                AndAlso DBHelper.GetString(lockRow("com_member_id")).Trim = SystemContext.ComMemberID.Trim _
                AndAlso DBHelper.GetString(lockRow("com_pc_id")).Trim = SystemContext.ComPcID.Trim _
                AndAlso DBHelper.GetString(lockRow("login_user_id")).Trim = SystemContext.LoginUserID.Trim
        End Function

    End Class
End Namespace
