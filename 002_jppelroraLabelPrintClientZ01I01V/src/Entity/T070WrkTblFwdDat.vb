Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 作業テーブル（引渡しデータ）クラス
    ''' </summary>
    ''' <remarks>
    ''' Ordered lists of keys per machine (machine_id) and process (process_id): sort_seq is the position,
    ''' value01 the shipment's kanri_no. The entry screens keep their paging list here under
    ''' "420107H02P01V01" and the print queue under "420107H02P01V01_prt".
    ''' </remarks>
    Public Class T070WrkTblFwdDat

        ''' <summary>
        ''' この端末の処理の作業データを取得する
        ''' </summary>
        ''' <param name="argProcessId">処理ID</param>
        ''' <returns>作業テーブルの行（sort_seq 順）</returns>
        Public Shared Function FindByPrimaryKey(ByVal argProcessId As String) As DataTable
            ' Only rows for this machine's SystemContext.MachineId are read, so each machine keeps
            ' its own lists. The ORDER BY makes row order in the returned table equal list
            ' position.
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT * ")
            sbSQL.AppendLine(" FROM T070WrkTblFwdDat ")
            sbSQL.AppendLine(" WHERE machine_id = :machine_id ")
            sbSQL.AppendLine(" AND process_id = :process_id ")
            sbSQL.AppendLine(" ORDER BY sort_seq ")
            Try
                ' The read uses the shared instance and does not join any caller transaction.
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("machine_id", SystemContext.MachineId)
                pQuery.SetString("process_id", argProcessId)
                pQuery.Fill(tb)
            Catch ex As Exception
                Throw ex
            Finally
                ' pQuery stays Nothing if CreatePreparedQuery throws, which is why Dispose is
                ' guarded.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            Return tb
        End Function

        ''' <summary>
        ''' この端末の処理の作業データを置き換える（トランザクションを開始・確定する）
        ''' </summary>
        ''' <param name="argTable">新しい作業データ（sort_seq、value01 の列）</param>
        ''' <param name="argProcessId">処理ID</param>
        ''' <returns>True:成功／False:失敗（ロールバック済み）</returns>
        Public Shared Function UpdateT070WrkTblFwdDat(ByVal argTable As DataTable, ByVal argProcessId As String) As Boolean
            ' This overload owns its transaction: begin, delegate the delete and inserts, commit.
            ' A failure anywhere in that path is logged and rolled back, and the method returns
            ' False instead of throwing.
            Dim dAccess As DataAccess = DataAccess.GetInstance()
            Try
                dAccess.BeginTransaction()
                ' The inner overload rethrows every error, and that is what routes a failed delete
                ' or insert to the Rollback below.
                UpdateT070WrkTblFwdDat(dAccess, argTable, argProcessId)
                dAccess.Commit()
                Return True
            Catch ex As Exception
                Utility.WriteErrLog.Write(ex, False)
                ' Rollback runs inside the Catch with no guard, so an exception from Rollback
                ' itself escapes this method.
                dAccess.Rollback()
                Return False
            End Try
        End Function

        ''' <summary>
        ''' この端末の処理の作業データを置き換える
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="argTable">新しい作業データ（sort_seq、value01 の列。machine_id・process_id の列は使わない）</param>
        ''' <param name="argProcessId">処理ID</param>
        ''' <returns>True</returns>
        Public Shared Function UpdateT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argTable As DataTable, ByVal argProcessId As String) As Boolean
            ' This is a replace-all: delete every row for this machine and process, then insert
            ' one row per argTable row. It starts no transaction, so the caller must supply one if
            ' a failure midway must not leave the list partly written.
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" DELETE FROM T070WrkTblFwdDat ")
            sbSQL.AppendLine(" WHERE machine_id = :machine_id ")
            sbSQL.AppendLine(" AND process_id = :process_id ")
            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("machine_id", SystemContext.MachineId)
                pQuery.SetString("process_id", argProcessId)
                pQuery.ExecuteNoQuery()
                ' pQuery is disposed and set to Nothing after each statement so that Finally does
                ' not dispose it a second time and each insert gets a fresh query.
                pQuery.Dispose()
                pQuery = Nothing

                sbSQL = New System.Text.StringBuilder
                sbSQL.AppendLine(" INSERT INTO T070WrkTblFwdDat (machine_id, process_id, sort_seq, value01) ")
                sbSQL.AppendLine(" VALUES (:machine_id, :process_id, :sort_seq, :value01) ")
                ' sort_seq is written as given, not renumbered, so argTable decides the list
                ' order. An empty argTable just clears the list.
                For Each row As DataRow In argTable.Rows
                    pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                    pQuery.SetString("machine_id", SystemContext.MachineId)
                    pQuery.SetString("process_id", argProcessId)
                    ' machine_id and process_id always come from SystemContext and the argument,
                    ' never from the row.
                    pQuery.SetInt("sort_seq", DBHelper.GetInt(row("sort_seq")))
                    pQuery.SetString("value01", DBHelper.GetString(row("value01")))
                    pQuery.ExecuteNoQuery()
                    pQuery.Dispose()
                    pQuery = Nothing
                Next
            Catch ex As Exception
                Throw ex
            Finally
                ' This cleans up the query that was in use if a statement throws partway through
                ' the loop.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            ' When the method returns, it returns True. Failures reach the caller only as
            ' exceptions.
            Return True
        End Function

    End Class
End Namespace
