Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 代引連携設定クラス
    ''' </summary>
    ''' <remarks>
    ''' ログインユーザーごとに1行：代引まとめの利用（matome_use）、消費税（tax_rate_kbn・tax_calc_kbn）、
    ''' 加入者名、送金先（sokin_kbn・金融機関・口座）、代引送金区分、差出区分（hasso_kbn）。
    ''' </remarks>
    Public Class T070PodStg

        ''' <summary>
        ''' ログイン中のユーザーの代引連携設定を取得する
        ''' </summary>
        ''' <returns>T070PodStg の行（0 件または 1 件）</returns>
        Public Shared Function GetPodStgList() As DataTable
            ' This overload fills the three keys from the login context. The login group ID is not
            ' part of the key.
            Return GetPodStgList(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
        End Function

        ''' <summary>
        ''' ユーザーの代引連携設定を取得する
        ''' </summary>
        ''' <param name="com_member_id">会員ID</param>
        ''' <param name="com_pc_id">PCID</param>
        ''' <param name="login_user_id">ログインユーザーID</param>
        ''' <returns>T070PodStg の行（0 件または 1 件）</returns>
        Public Shared Function GetPodStgList(ByVal com_member_id As String, ByVal com_pc_id As String, ByVal login_user_id As String) As DataTable
            ' The query filters on member, PC and user only, with no date or group condition.
            ' Callers must handle an empty table, for example for a user whose settings were never
            ' saved.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070PodStg         ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND login_user_id = :login_user_id ")
            prms("com_member_id") = com_member_id
            prms("com_pc_id") = com_pc_id
            prms("login_user_id") = login_user_id
            ' Passing Nothing as the data access follows the same pattern as the other lookups in
            ' these entity classes.
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
