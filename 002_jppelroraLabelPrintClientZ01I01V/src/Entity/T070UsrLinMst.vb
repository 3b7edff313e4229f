Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' ユーザー連携マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' ログインユーザーごとのメール通知の利用可否（haitatsukanryo_mail_kbn・haitatsumail_kbn・
    ''' saihaitatsumail_kbn・kyokudome_mail_kbn、"0" は使わない）と追跡番号取込フラグ。
    ''' </remarks>
    Public Class T070UsrLinMst

        ''' <summary>
        ''' ログイン中のユーザーの行を取得する
        ''' </summary>
        ''' <returns>T070UsrLinMst の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey() As DataRow
            ' The key is member, PC and user from the login context, with no group or date
            ' condition.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070UsrLinMst      ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND login_user_id = :login_user_id ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            prms("login_user_id") = SystemContext.LoginUserID
            ' Callers must handle a Nothing result before reading the mail flags or the import
            ' flag.
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
