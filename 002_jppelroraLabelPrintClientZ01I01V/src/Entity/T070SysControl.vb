Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' システム制御マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' ログインユーザーごとの画面の動きの切り替え（field1～field20、"1" で使う）。例：field1 登録後の自動印刷、
    ''' field2・3・5・6・8・9 電話番号での顧客検索、field4・7・10 顧客を選んだ後のカーソル位置、
    ''' field12～14 未登録の顧客コードで顧客登録を案内、field16 未登録の商品コードで商品登録を案内。
    ''' </remarks>
    Public Class T070SysControl

        ''' <summary>
        ''' ログイン中のユーザーの行を取得する
        ''' </summary>
        ''' <returns>T070SysControl の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey() As DataRow
            ' The key is member, PC and user, all taken from the login context. Nothing means the
            ' user has no switches row, so callers must handle it before reading any field column.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070SysControl     ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND login_user_id = :login_user_id ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            prms("login_user_id") = SystemContext.LoginUserID
            ' FirstRow is used because the key is expected to match at most one row.
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
