Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Entity

    ''' <summary>
    ''' 代引顧客マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 顧客コード（EntCod・BEsCod）ごとに、別納顧客（CstKnd "B"）と顧客（CstKnd "K"）の行を持つ。
    ''' PodCrcUtlFlg "1" は代引まとめ（カード）を使う顧客。
    ''' </remarks>
    Public Class T030CmnSpayCstmerMst

        ''' <summary>
        ''' 別納顧客の行を取得する
        ''' </summary>
        ''' <param name="ent_cod">顧客コード（企業）</param>
        ''' <param name="bes_cod">顧客コード（事業所）</param>
        Public Shared Function FindByPrimaryKeyB(ByVal ent_cod As String, ByVal bes_cod As String) As DataTable
            ' Delegates to SelectByKey with kind "B", so only the separate-payment customer rows
            ' of this company and office code pair come back; an unknown pair gives an empty table
            ' rather than Nothing.
            Return SelectByKey(ent_cod, bes_cod, "B")
        End Function

        ''' <summary>
        ''' 顧客の行を取得する
        ''' </summary>
        ''' <param name="ent_cod">顧客コード（企業）</param>
        ''' <param name="bes_cod">顧客コード（事業所）</param>
        Public Shared Function FindByPrimaryKeyK(ByVal ent_cod As String, ByVal bes_cod As String) As DataTable
            ' Same lookup as FindByPrimaryKeyB but with kind "K", so the two methods never return
            ' each other's rows for the same code pair.
            Return SelectByKey(ent_cod, bes_cod, "K")
        End Function

        ''' <summary>
        ''' 発送データの会員・PC・ユーザーの顧客の行を取得する（ユーザーの仕分け商品辞書の顧客コードで引く）
        ''' </summary>
        ''' <param name="data">発送データ（会員・PC・ユーザーが空ならログイン中の ID）</param>
        ''' <returns>T030CmnSpayCstmerMst の顧客（CstKnd "K"）の行</returns>
        Public Shared Function GetData(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataTable
            ' The customer row is reached in two steps: the product dictionary links it by company
            ' and office code, and the line dictionary links that dictionary row by member, PC and
            ' far_mot_cd to the login user. DISTINCT removes the repeats that appear when several
            ' dictionary rows lead to the same customer.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT DISTINCT cst.*   ")
            sql.AppendLine(" FROM T030CmnSpayCstmerMst AS cst ")
            sql.AppendLine(" INNER JOIN T070MemberFarPdtDic AS fpd ")
            sql.AppendLine("  ON fpd.ent_cod = cst.EntCod ")
            sql.AppendLine("  AND fpd.bes_cod = cst.BEsCod ")
            sql.AppendLine(" INNER JOIN T070MemberLinDic AS mld ")
            sql.AppendLine("  ON mld.com_member_id = fpd.com_member_id ")
            sql.AppendLine("  AND mld.com_pc_id = fpd.com_pc_id ")
            sql.AppendLine("  AND mld.far_mot_cd = fpd.far_mot_cd ")
            sql.AppendLine(" WHERE cst.CstKnd = 'K'  ")
            sql.AppendLine(" AND mld.com_member_id = :com_member_id ")
            sql.AppendLine(" AND mld.com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND mld.login_user_id = :login_user_id ")
            ' BETWEEN is inclusive, so a dictionary row whose start or end date equals today still
            ' counts, and both dictionary rows must be valid on the same day.
            sql.AppendLine(" AND :today BETWEEN fpd.apl_stt_ymd AND fpd.apl_tmt_ymd ")
            sql.AppendLine(" AND :today BETWEEN mld.apl_stt_ymd AND mld.apl_tmt_ymd ")
            ' Each key falls back on its own. For example, a head with member "M1", a blank PC and
            ' user "U1" binds M1, SystemContext.ComPcID and U1.
            prms("com_member_id") = IdOrLogin(data.Head.com_member_id, SystemContext.ComMemberID)
            prms("com_pc_id") = IdOrLogin(data.Head.com_pc_id, SystemContext.ComPcID)
            prms("login_user_id") = IdOrLogin(data.Head.login_user_id, SystemContext.LoginUserID)
            ' The single today parameter is bound once and used by both date ranges, so the two
            ' checks always use the same day.
            prms("today") = MasterQuery.Today()
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' An id that is empty after trimming, such as "   ", returns the login value instead. A
        ''' non-blank id is returned as given, without trimming.
        ''' </summary>
        Private Shared Function IdOrLogin(ByVal id As String, ByVal loginId As String) As String
            If Core.ReplaceNullValueAsString(id, String.Empty).Trim() = String.Empty Then
                Return loginId
            End If
            Return id
        End Function

        ''' <summary>
        ''' All three columns must match exactly. No owner or date filter is applied, so the result
        ''' depends only on the code pair and the kind.
        ''' </summary>
        Private Shared Function SelectByKey(ByVal ent_cod As String, ByVal bes_cod As String, ByVal cst_knd As String) As DataTable
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T030CmnSpayCstmerMst ")
            sql.AppendLine(" WHERE EntCod = :ent_cod ")
            sql.AppendLine(" AND BEsCod = :bes_cod   ")
            sql.AppendLine(" AND CstKnd = :cst_knd   ")
            prms("ent_cod") = ent_cod
            prms("bes_cod") = bes_cod
            prms("cst_knd") = cst_knd
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
