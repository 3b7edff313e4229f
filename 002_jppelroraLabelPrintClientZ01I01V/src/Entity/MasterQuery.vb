Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' マスタ系エンティティが共通で使う SQL の実行と条件
    ''' </summary>
    Friend NotInheritable Class MasterQuery

        ''' <summary>
        ''' A private constructor with only Shared members, so the class is never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 文字列パラメータ（:名前）を付けて SELECT を実行する
        ''' </summary>
        ''' <param name="dAccess">データアクセス（Nothing は共有のインスタンス）</param>
        ''' <param name="sql">SQL</param>
        ''' <param name="prms">パラメータ名と値</param>
        Friend Shared Function Fill(ByVal dAccess As DataAccess, ByVal sql As String, ByVal prms As Dictionary(Of String, String)) As DataTable
            Dim dt As New DataTable
            Dim pQuery As PreparedQuery = Nothing
            If dAccess Is Nothing Then
                dAccess = DataAccess.GetInstance
            End If
            Try
                pQuery = dAccess.CreatePreparedQuery(sql)
                ' Each value is bound as a string under its bare name; every :name in the SQL
                ' needs a key here, and the dictionary must not be Nothing.
                For Each prm As KeyValuePair(Of String, String) In prms
                    pQuery.SetString(prm.Key, prm.Value)
                Next
                pQuery.Fill(dt)
            Catch ex As Exception
                Throw ex
            Finally
                ' Finally disposes the prepared query whether Fill succeeds or throws.
                If pQuery IsNot Nothing Then
                    pQuery.Dispose()
                End If
            End Try
            ' When no rows match, the empty table is returned rather than Nothing.
            Return dt
        End Function

        ''' <summary>
        ''' Fill の先頭行（無いときは Nothing）
        ''' </summary>
        Friend Shared Function FirstRow(ByVal dAccess As DataAccess, ByVal sql As String, ByVal prms As Dictionary(Of String, String)) As DataRow
            Dim dt As DataTable = Fill(dAccess, sql, prms)
            ' Callers test for Nothing to tell "no row" apart from a found row.
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            Return dt.Rows(0)
        End Function

        ''' <summary>
        ''' ログイン中の会員・PC と、共用しない（common 0）ならユーザー（グループは空白）、
        ''' 共用する（common 1）ならログイングループの行に絞る条件を足す
        ''' </summary>
        ''' <param name="sql">条件を足す SQL（WHERE の後）</param>
        ''' <param name="prms">パラメータ</param>
        ''' <param name="common">SystemContext.CommonCust・CommonPdt など</param>
        Friend Shared Sub AppendOwnerCondition(ByVal sql As StringBuilder, ByVal prms As Dictionary(Of String, String), ByVal common As Integer)
            ' Starts with AND, so the SQL must already contain a WHERE before this is called.
            sql.AppendLine(" AND com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            ' Only 0 means not shared: group must be a single space and the user must match; any
            ' other value filters by group alone, so every user in that group sees the rows.
            If common = 0 Then
                sql.AppendLine(" AND login_group_id = ' ' ")
                sql.AppendLine(" AND login_user_id = :login_user_id ")
                prms("login_user_id") = SystemContext.LoginUserID
            Else
                sql.AppendLine(" AND login_group_id = :login_group_id ")
                prms("login_group_id") = SystemContext.LoginGroupID
            End If
        End Sub

        ''' <summary>
        ''' 今日（yyyyMMdd）。型なしのパラメータで渡すので、会員辞書の数値の適用期間とも郵便局系の文字列の適用期間とも比べられる
        ''' </summary>
        Friend Shared Function Today() As String
            ' Uses the local clock; year, month and day each have fixed digits, so string order
            ' matches date order.
            Return Date.Now.ToString("yyyyMMdd")
        End Function

    End Class
End Namespace
