Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' デフォルトテンプレート設定クラス
    ''' </summary>
    ''' <remarks>
    ''' One row per user and screen type (entry_type) names the template the screen selects when it
    ''' opens (default_template_kbn "1").
    ''' </remarks>
    Public Class T070DTplCnf

        ''' <summary>
        ''' デフォルトテンプレート設定の項目
        ''' </summary>
        Public Structure TplCnf
            ''' <summary>
            ''' InsertData writes all nine fields, but DeleteData reads only member, PC, user and
            ''' entry type. default_template_kbn is not a field because the insert always writes
            ''' '1'.
            ''' </summary>
            Public com_member_id As String
            Public com_pc_id As String
            Public login_group_id As String
            Public login_user_id As String
            Public entry_type As String
            Public template_no As String
            Public yobi01 As String
            Public koshin_login_group_id As String
            Public kosin_login_user_id As String
        End Structure

        ''' <summary>
        ''' デフォルトテンプレート設定を取得する
        ''' </summary>
        ''' <param name="argComMemberId">会員ID</param>
        ''' <param name="argComPcId">端末識別子</param>
        ''' <param name="argLoginUserId">ログインユーザID</param>
        ''' <param name="argEntryType">入力種別</param>
        ''' <returns>T070DTplCnf の行（template_no、default_template_kbn ...）</returns>
        Public Shared Function FindByPrimaryKey(ByVal argComMemberId As String, ByVal argComPcId As String, _
                                                ByVal argLoginUserId As String, ByVal argEntryType As String) As DataTable
            Dim tb As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" SELECT * ")
            sbSQL.AppendLine(" FROM T070DTplCnf ")
            ' RTRIM on both sides lets "M001  " match "M001" despite trailing padding in the
            ' column or the argument. entry_type is compared exactly.
            sbSQL.AppendLine(" WHERE RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            sbSQL.AppendLine(" AND RTRIM(login_user_id) = RTRIM(:login_user_id) ")
            sbSQL.AppendLine(" AND entry_type = :entry_type ")
            Try
                ' The query runs on DataAccess.GetInstance, not on a caller's DataAccess, unlike
                ' InsertData and DeleteData.
                pQuery = DataAccess.GetInstance.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", argComMemberId)
                pQuery.SetString("com_pc_id", argComPcId)
                pQuery.SetString("login_user_id", argLoginUserId)
                pQuery.SetString("entry_type", argEntryType)
                pQuery.Fill(tb)
            Catch ex As Exception
                Throw ex
            Finally
                ' The query is disposed whether Fill succeeds or throws. The Nothing check covers
                ' a failure inside CreatePreparedQuery itself.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            ' Returns an empty table when the user has no default for this screen type. The query
            ' does not stop several rows from being returned.
            Return tb
        End Function

        ''' <summary>
        ''' 指定テンプレートをデフォルトとして登録する
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="argData">設定内容</param>
        Public Sub InsertData(ByVal dAccess As DataAccess, ByVal argData As TplCnf)
            ' Instance method, so the caller needs a T070DTplCnf object. The insert does not check
            ' for an existing row. Replacing a default therefore means calling DeleteData with the
            ' same argData first; passing the same dAccess lets both run in one transaction.
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" INSERT INTO T070DTplCnf ( ")
            sbSQL.AppendLine("  com_member_id, com_pc_id, login_group_id, login_user_id, entry_type ")
            sbSQL.AppendLine(" ,template_no, default_template_kbn, yobi01, koshin_login_group_id, kosin_login_user_id ")
            sbSQL.AppendLine(" ) VALUES ( ")
            sbSQL.AppendLine("  :com_member_id, :com_pc_id, :login_group_id, :login_user_id, :entry_type ")
            ' default_template_kbn is fixed at '1', so every row written here marks a default
            ' template.
            sbSQL.AppendLine(" ,:template_no, '1', :yobi01, :koshin_login_group_id, :kosin_login_user_id ")
            sbSQL.AppendLine(" ) ")
            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", argData.com_member_id)
                pQuery.SetString("com_pc_id", argData.com_pc_id)
                pQuery.SetString("login_group_id", argData.login_group_id)
                pQuery.SetString("login_user_id", argData.login_user_id)
                pQuery.SetString("entry_type", argData.entry_type)
                pQuery.SetString("template_no", argData.template_no)
                pQuery.SetString("yobi01", argData.yobi01)
                pQuery.SetString("koshin_login_group_id", argData.koshin_login_group_id)
                pQuery.SetString("kosin_login_user_id", argData.kosin_login_user_id)
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ユーザの入力種別のデフォルトテンプレート設定を削除する
        ''' </summary>
        ''' <param name="dAccess">データアクセス（呼び出し元のトランザクション内で実行する）</param>
        ''' <param name="argData">設定内容（会員ID・端末識別子・ログインユーザID・入力種別を使う）</param>
        Public Sub DeleteData(ByVal dAccess As DataAccess, ByVal argData As TplCnf)
            ' Deletes every row matching the trimmed member, PC and user and the exact entry type,
            ' including any duplicates. When nothing matches, nothing is removed and no error
            ' occurs.
            Dim pQuery As PreparedQuery = Nothing
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.AppendLine(" DELETE FROM T070DTplCnf ")
            sbSQL.AppendLine(" WHERE RTRIM(com_member_id) = RTRIM(:com_member_id) ")
            sbSQL.AppendLine(" AND RTRIM(com_pc_id) = RTRIM(:com_pc_id) ")
            sbSQL.AppendLine(" AND RTRIM(login_user_id) = RTRIM(:login_user_id) ")
            sbSQL.AppendLine(" AND entry_type = :entry_type ")
            Try
                pQuery = dAccess.CreatePreparedQuery(sbSQL.ToString)
                pQuery.SetString("com_member_id", argData.com_member_id)
                pQuery.SetString("com_pc_id", argData.com_pc_id)
                pQuery.SetString("login_user_id", argData.login_user_id)
                pQuery.SetString("entry_type", argData.entry_type)
                pQuery.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
        End Sub

    End Class
End Namespace
