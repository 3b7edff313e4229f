Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' バックアップ・リストアの記録クラス
    ''' </summary>
    ''' <remarks>
    ''' 会員・PC ごとに1行：最後のバックアップの出力先（backup_path）と日時（backup_ymd、yyyyMMddHHmmss）。
    ''' </remarks>
    Public Class T070MstBkupRestore

        ''' <summary>
        ''' ログイン中の会員・PC の記録を取得する
        ''' </summary>
        ''' <returns>T070MstBkupRestore の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey() As DataRow
            ' The key is the member and PC only. When this returns Nothing, InsertData is the
            ' write that creates the row, because UpdateData's WHERE would match nothing and
            ' change no rows.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070MstBkupRestore ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' バックアップを記録する（行を追加）
        ''' </summary>
        ''' <param name="hs">"backup_path"：バックアップの出力先</param>
        Public Shared Sub InsertData(ByVal hs As Hashtable)
            ' Only backup_path is taken from hs. Execute fills in the member, the PC and the
            ' timestamp, so this INSERT and the UPDATE below must keep the same four parameter
            ' names.
            Dim sql As New StringBuilder
            sql.AppendLine(" INSERT INTO T070MstBkupRestore ( ")
            sql.AppendLine("  com_member_id, com_pc_id, backup_path, backup_ymd ")
            sql.AppendLine(" ) VALUES ( ")
            sql.AppendLine("  :com_member_id, :com_pc_id, :backup_path, :backup_ymd ")
            sql.AppendLine(" ) ")
            Execute(sql.ToString, hs)
        End Sub

        ''' <summary>
        ''' バックアップを記録する（行を更新）
        ''' </summary>
        ''' <param name="hs">"backup_path"：バックアップの出力先</param>
        Public Shared Sub UpdateData(ByVal hs As Hashtable)
            ' Both columns are overwritten, so only the latest backup is kept per member and PC.
            ' If no row exists yet, zero rows change.
            Dim sql As New StringBuilder
            sql.AppendLine(" UPDATE T070MstBkupRestore SET ")
            sql.AppendLine("  backup_path = :backup_path ")
            sql.AppendLine(" ,backup_ymd = :backup_ymd ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            Execute(sql.ToString, hs)
        End Sub

        ''' <summary>
        ''' One binder serves both writes. It runs on DataAccess.GetInstance and starts no
        ''' transaction of its own.
        ''' </summary>
        Private Shared Sub Execute(ByVal sql As String, ByVal hs As Hashtable)
            Dim pQuery As PreparedQuery = Nothing
            Try
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sql)
                pQuery.SetString("com_member_id", SystemContext.ComMemberID)
                pQuery.SetString("com_pc_id", SystemContext.ComPcID)
                ' Any key in hs other than backup_path is ignored.
                pQuery.SetString("backup_path", DBHelper.GetString(hs("backup_path")))
                ' The timestamp comes from the local clock at execution time. HH is a 24-hour
                ' field, so a write at 2:05:09 PM ends in "140509". The fixed 14-digit string
                ' therefore sorts in time order.
                pQuery.SetString("backup_ymd", Date.Now.ToString("yyyyMMddHHmmss"))
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                ' pQuery is still Nothing if CreatePreparedQuery throws, which is why Dispose is
                ' guarded.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

    End Class
End Namespace
