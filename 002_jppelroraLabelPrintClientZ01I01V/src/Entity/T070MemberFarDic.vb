Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 会員仕分け辞書クラス
    ''' </summary>
    ''' <remarks>
    ''' 会員・PC の仕分け元コード（far_mot_cd）ごとに、利用者の郵便局（shop_cop_cd・shop_cd）、差出郵便局
    ''' （LbrCorCod・LbrOBsCod）、代引まとめの計算（FarClcPbyFlg）、サイズの固定（opt_fix_dat_kbn）を持つ。
    ''' ユーザーの仕分け元コードは会員ログインユーザー辞書（T070MemberLinDic）から引く。適用期間は今日で見る。
    ''' </remarks>
    Public Class T070MemberFarDic

        ''' <summary>
        ''' ユーザーの仕分け辞書を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID</param>
        ''' <returns>T070MemberFarDic の行。無いときは Nothing</returns>
        Public Shared Function GetRowData(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String) As DataRow
            ' If several sort codes are active for the user, the row with the smallest far_mot_cd
            ' is returned, because of the ORDER BY.
            Dim dt As DataTable = SelectUserData(com_member_id, com_pc_id, login_user_id)
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function

        ''' <summary>
        ''' ログイン中のユーザーの仕分け辞書を取得する
        ''' </summary>
        ''' <returns>T070MemberFarDic の行</returns>
        Public Shared Function SelectMemberFarDicData() As DataTable
            Return SelectUserData(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
        End Function

        ''' <summary>
        ''' The user's far_mot_cd is found through T070MemberLinDic, and both tables must be valid
        ''' today. A row that is current in one table but has expired in the other is left out.
        ''' </summary>
        Private Shared Function SelectUserData(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT fd.*             ")
            sql.AppendLine(" FROM T070MemberFarDic AS fd ")
            ' INNER JOIN means a user with no active link row gets an empty table. GetRowData then
            ' returns Nothing.
            sql.AppendLine(" INNER JOIN T070MemberLinDic AS mld ")
            sql.AppendLine("  ON mld.com_member_id = fd.com_member_id ")
            sql.AppendLine("  AND mld.com_pc_id = fd.com_pc_id ")
            sql.AppendLine("  AND mld.far_mot_cd = fd.far_mot_cd ")
            sql.AppendLine(" WHERE mld.com_member_id = :com_member_id ")
            sql.AppendLine(" AND mld.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND mld.login_user_id = :login_user_id ")
            sql.AppendLine(" AND :today BETWEEN fd.apl_stt_ymd AND fd.apl_tmt_ymd ")
            sql.AppendLine(" AND :today BETWEEN mld.apl_stt_ymd AND mld.apl_tmt_ymd ")
            ' The ordering is what makes GetRowData's choice of the first row repeatable.
            sql.AppendLine(" ORDER BY fd.far_mot_cd  ")
            prms("com_member_id") = com_member_id
            prms("com_pc_id") = com_pc_id
            prms("login_user_id") = login_user_id
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
