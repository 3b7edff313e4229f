Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 会員仕分け商品辞書クラス
    ''' </summary>
    ''' <remarks>
    ''' 仕分け元コードとラベル印字商品ごとに、支払方法（LblPrtMemberPytMtdCod、"1" は別納）、顧客コード
    ''' （ent_cod・bes_cod・dep001_cod・dep002_cod）、運賃計算の可否（shinnsei098、"1" で計算する）を持つ。
    ''' 取得結果の列名は、この辞書の列が "fpd_"、会員仕分け辞書（T070MemberFarDic）の列が "fd_" で始まる。
    ''' </remarks>
    Public Class T070MemberFarPdtDic

        ''' <summary>
        ''' ユーザーのラベル印字商品の辞書を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID（仕分け元コードを引く）</param>
        ''' <param name="label_print_shohin_cd">ラベル印字商品コード</param>
        ''' <returns>fpd_*・fd_* の列の行</returns>
        Public Function GetMemberFarPdtDicData(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String, _
                                               ByVal label_print_shohin_cd As String) As DataTable
            ' An empty far_mot_cd sends the query down the branch that finds the user's sort code
            ' through T070MemberLinDic.
            Return GetMemberFarPdtDicDataFar(com_member_id, com_pc_id, login_user_id, String.Empty, label_print_shohin_cd)
        End Function

        ''' <summary>
        ''' 仕分け元コードを指定して、ラベル印字商品の辞書を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID</param>
        ''' <param name="far_mot_cd">仕分け元コード（空文字はユーザーの仕分け元コード）</param>
        ''' <param name="label_print_shohin_cd">ラベル印字商品コード</param>
        ''' <returns>fpd_*・fd_* の列の行</returns>
        Public Function GetMemberFarPdtDicDataFar(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String, _
                                                  ByVal far_mot_cd As String, ByVal label_print_shohin_cd As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            ' Each column gets the prefix of its table, so the dictionary's own columns and the
            ' T070MemberFarDic columns keep separate, predictable names in one DataTable.
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  fpd.far_mot_cd AS fpd_far_mot_cd ")
            sql.AppendLine(" ,fpd.label_print_shohin_cd AS fpd_label_print_shohin_cd ")
            sql.AppendLine(" ,fpd.LblPrtMemberPytMtdCod AS fpd_LblPrtMemberPytMtdCod ")
            sql.AppendLine(" ,fpd.ent_cod AS fpd_ent_cod ")
            sql.AppendLine(" ,fpd.bes_cod AS fpd_bes_cod ")
            sql.AppendLine(" ,fpd.dep001_cod AS fpd_dep001_cod ")
            sql.AppendLine(" ,fpd.dep002_cod AS fpd_dep002_cod ")
            sql.AppendLine(" ,fpd.shinnsei098 AS fpd_shinnsei098 ")
            sql.AppendLine(" ,fd.shop_cop_cd AS fd_shop_cop_cd ")
            sql.AppendLine(" ,fd.shop_cd AS fd_shop_cd ")
            sql.AppendLine(" ,fd.LbrCorCod AS fd_LbrCorCod ")
            sql.AppendLine(" ,fd.LbrOBsCod AS fd_LbrOBsCod ")
            sql.AppendLine(" ,fd.FarClcPbyFlg AS fd_FarClcPbyFlg ")
            sql.AppendLine(" FROM T070MemberFarPdtDic AS fpd ")
            sql.AppendLine(" INNER JOIN T070MemberFarDic AS fd ")
            sql.AppendLine("  ON fd.com_member_id = fpd.com_member_id ")
            sql.AppendLine("  AND fd.com_pc_id = fpd.com_pc_id ")
            sql.AppendLine("  AND fd.far_mot_cd = fpd.far_mot_cd ")
            ' This date check sits in the ON clause of an INNER JOIN, so it filters the same way a
            ' WHERE term would: a product row whose sort dictionary has expired drops out.
            sql.AppendLine("  AND :today BETWEEN fd.apl_stt_ymd AND fd.apl_tmt_ymd ")
            sql.AppendLine(" WHERE fpd.com_member_id = :com_member_id ")
            sql.AppendLine(" AND fpd.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND fpd.label_print_shohin_cd = :label_print_shohin_cd ")
            sql.AppendLine(" AND :today BETWEEN fpd.apl_stt_ymd AND fpd.apl_tmt_ymd ")
            ' Nothing or an empty string means the login user decides the sort code. Any other
            ' value is used directly, and login_user_id is then ignored.
            If String.IsNullOrEmpty(far_mot_cd) Then
                ' IN with a subquery, not a join, so that several active link rows for the user
                ' cannot return the same product row more than once.
                sql.AppendLine(" AND fpd.far_mot_cd IN (SELECT mld.far_mot_cd FROM T070MemberLinDic AS mld ")
                sql.AppendLine("                        WHERE mld.com_member_id = fpd.com_member_id ")
                sql.AppendLine("                        AND mld.com_pc_id = fpd.com_pc_id ")
                sql.AppendLine("                        AND mld.login_user_id = :login_user_id ")
                sql.AppendLine("                        AND :today BETWEEN mld.apl_stt_ymd AND mld.apl_tmt_ymd) ")
                ' :login_user_id appears only in this branch's SQL, so it is bound only here.
                prms("login_user_id") = login_user_id
            Else
                ' An explicit sort code skips the user lookup entirely; a code the user is not
                ' linked to can still match.
                sql.AppendLine(" AND fpd.far_mot_cd = :far_mot_cd ")
                prms("far_mot_cd") = far_mot_cd
            End If
            ' If more than one sort code matches, each gives its own row, in far_mot_cd order.
            sql.AppendLine(" ORDER BY fpd.far_mot_cd ")
            prms("com_member_id") = com_member_id
            prms("com_pc_id") = com_pc_id
            prms("label_print_shohin_cd") = label_print_shohin_cd
            ' One :today value is shared by all of the date checks, so all tables are judged on
            ' the same day.
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' ログイン中のユーザーの、顧客 QR コードに載せる値を取得する
        ''' </summary>
        ''' <param name="label_print_shohin_cd">ラベル印字商品コード</param>
        ''' <returns>ent_cod・bes_cod・dep001_cod・dep002_cod と代引顧客マスタの EntNme・BEsNme・BEsPslNum・BEsAdrString・CrdFstIssYmd</returns>
        Public Shared Function SelectQRCodeValue(ByVal label_print_shohin_cd As String) As DataTable
            ' The ids come from SystemContext, so this works only for the logged-in user. Only the
            ' validity periods of this dictionary and T070MemberLinDic are checked here.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT                  ")
            sql.AppendLine("  fpd.ent_cod            ")
            sql.AppendLine(" ,fpd.bes_cod            ")
            sql.AppendLine(" ,fpd.dep001_cod         ")
            sql.AppendLine(" ,fpd.dep002_cod         ")
            sql.AppendLine(" ,cst.EntNme             ")
            sql.AppendLine(" ,cst.BEsNme             ")
            sql.AppendLine(" ,cst.BEsPslNum          ")
            sql.AppendLine(" ,cst.BEsAdrString       ")
            sql.AppendLine(" ,cst.CrdFstIssYmd       ")
            sql.AppendLine(" FROM T070MemberFarPdtDic AS fpd ")
            ' The join follows the user's link row to the sort codes they use; WHERE narrows it to
            ' the login user.
            sql.AppendLine(" INNER JOIN T070MemberLinDic AS mld ")
            sql.AppendLine("  ON mld.com_member_id = fpd.com_member_id ")
            sql.AppendLine("  AND mld.com_pc_id = fpd.com_pc_id ")
            sql.AppendLine("  AND mld.far_mot_cd = fpd.far_mot_cd ")
            ' LEFT OUTER JOIN keeps the code row even when no customer master row matches; EntNme
            ' through CrdFstIssYmd then come back DBNull.
            sql.AppendLine(" LEFT OUTER JOIN T030CmnSpayCstmerMst AS cst ")
            sql.AppendLine("  ON cst.EntCod = fpd.ent_cod ")
            sql.AppendLine("  AND cst.BEsCod = fpd.bes_cod ")
            ' CstKnd = 'K' is in the ON clause, so it limits which customer rows can match without
            ' removing the code row, as it would if placed in WHERE.
            sql.AppendLine("  AND cst.CstKnd = 'K'   ")
            sql.AppendLine(" WHERE mld.com_member_id = :com_member_id ")
            sql.AppendLine(" AND mld.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND mld.login_user_id = :login_user_id ")
            sql.AppendLine(" AND fpd.label_print_shohin_cd = :label_print_shohin_cd ")
            sql.AppendLine(" AND :today BETWEEN fpd.apl_stt_ymd AND fpd.apl_tmt_ymd ")
            sql.AppendLine(" AND :today BETWEEN mld.apl_stt_ymd AND mld.apl_tmt_ymd ")
            ' A user with several matching sort codes gets several rows; the caller sees them in
            ' far_mot_cd order.
            sql.AppendLine(" ORDER BY fpd.far_mot_cd ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            prms("login_user_id") = SystemContext.LoginUserID
            prms("label_print_shohin_cd") = label_print_shohin_cd
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
