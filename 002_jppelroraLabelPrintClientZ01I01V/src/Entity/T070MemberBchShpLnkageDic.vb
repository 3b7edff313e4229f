Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 会員支店出荷連携辞書クラス（R-PS 連携の依頼先）
    ''' </summary>
    ''' <remarks>
    ''' ユーザーごとの依頼先（lin_shop_cd）。依頼先名称（lin_shop_nm）が空白の依頼先は郵便局（lin_shop_cop_cd・
    ''' lin_shop_cd が T021Office のコード）への依頼、名称のある依頼先は取引先（saki_* が集荷先）への依頼。
    ''' 取引先ごとの顧客コード（ent_cod・bes_cod・dep001_cod・dep002_cod）と作業店所（shop_cop_cd・shop_cd）を持つ。
    ''' 適用期間は今日で見る。
    ''' </remarks>
    Public Class T070MemberBchShpLnkageDic

        ''' <summary>
        ''' ログイン中のユーザーの依頼先を取得する
        ''' </summary>
        ''' <returns>T070MemberBchShpLnkageDic の行（依頼先コード順）</returns>
        Public Function GetT070MemberBchShpLnkageDicData() As DataTable
            ' Nothing for the name means no name filter, so every linkage row of the logged-in
            ' user that is valid today comes back.
            Return SelectLinkage(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID, Nothing)
        End Function

        ''' <summary>
        ''' 支店直接の連携で使う依頼先を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID</param>
        ''' <param name="label_print_shohin_cd">ラベル印字商品コード（依頼先はラベル印字商品によらない）</param>
        ''' <param name="lin_shop_nm">依頼先名称</param>
        ''' <returns>依頼先名称の一致する行</returns>
        Public Function GetBizCodeChoku(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String, _
                                        ByVal label_print_shohin_cd As String, ByVal lin_shop_nm As String) As DataTable
            ' label_print_shohin_cd is not passed on, so the result depends only on the user and
            ' the destination name.
            Return SelectLinkage(com_member_id, com_pc_id, login_user_id, lin_shop_nm)
        End Function

        ''' <summary>
        ''' 全国の連携で使う依頼先を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID</param>
        ''' <returns>ユーザーの依頼先の行</returns>
        Public Function GetBizCodeZen(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String) As DataTable
            ' Same query as GetT070MemberBchShpLnkageDicData, but for a user given by the caller
            ' rather than the logged-in one.
            Return SelectLinkage(com_member_id, com_pc_id, login_user_id, Nothing)
        End Function

        ''' <summary>
        ''' Only Nothing skips the name filter. An empty string still adds it and compares against
        ''' the trimmed column, so it selects rows with a blank name.
        ''' </summary>
        Private Shared Function SelectLinkage(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String, _
                                              ByVal lin_shop_nm As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070MemberBchShpLnkageDic ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND login_user_id = :login_user_id ")
            ' The validity check includes both ends of the range: a row whose apl_tmt_ymd equals
            ' today still matches.
            sql.AppendLine(" AND :today BETWEEN apl_stt_ymd AND apl_tmt_ymd ")
            If lin_shop_nm IsNot Nothing Then
                ' Trailing spaces are trimmed on both sides, so a stored "ABC  " matches a passed
                ' "ABC " because both become "ABC".
                sql.AppendLine(" AND RTRIM(lin_shop_nm) = :lin_shop_nm ")
                prms("lin_shop_nm") = lin_shop_nm.TrimEnd()
            End If
            sql.AppendLine(" ORDER BY lin_shop_cd    ")
            ' Parameters are bound by name, so setting them after the SQL text is built is fine;
            ' today comes from MasterQuery.Today().
            prms("com_member_id") = com_member_id
            prms("com_pc_id") = com_pc_id
            prms("login_user_id") = login_user_id
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
