Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 集荷入力パタンマスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 顧客コード・サービス・作業店所ごとの入力パタン（PckPkgIptPtnCod、"1" 以外は受付店控えを付ける）。
    ''' </remarks>
    Public Class T030CliPreGrantPoMst

        ''' <summary>
        ''' 入力パタンの行を取得する
        ''' </summary>
        ''' <param name="ent_cod">顧客コード（企業）</param>
        ''' <param name="bes_cod">顧客コード（事業所）</param>
        ''' <param name="dep001_cod">顧客コード（部門1）</param>
        ''' <param name="dep002_cod">顧客コード（部門2）</param>
        ''' <param name="srv_cod">サービスコード</param>
        ''' <param name="rcv_post_cod">作業店所の会社コード</param>
        ''' <param name="rcv_oth_bsh_cod">作業店所コード</param>
        ''' <returns>T030CliPreGrantPoMst の行（PckPkgIptPtnCod）</returns>
        Public Shared Function SelectRecordData(ByVal ent_cod As String, ByVal bes_cod As String, ByVal dep001_cod As String, _
                                                ByVal dep002_cod As String, ByVal srv_cod As String, _
                                                ByVal rcv_post_cod As String, ByVal rcv_oth_bsh_cod As String) As DataTable
            ' All seven keys must match exactly; there is no wildcard or fallback row, so one
            ' mismatched key gives an empty table.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T030CliPreGrantPoMst ")
            sql.AppendLine(" WHERE EntCod = :ent_cod ")
            sql.AppendLine(" AND BEsCod = :bes_cod   ")
            sql.AppendLine(" AND Dep001Cod = :dep001_cod ")
            sql.AppendLine(" AND Dep002Cod = :dep002_cod ")
            sql.AppendLine(" AND SrvCod = :srv_cod   ")
            ' The parameter names differ from the column names, so each :name must be paired with
            ' its dictionary key below.
            sql.AppendLine(" AND RcvPstCod = :rcv_post_cod ")
            sql.AppendLine(" AND RcvOthBshCod = :rcv_oth_bsh_cod ")
            prms("ent_cod") = ent_cod
            prms("bes_cod") = bes_cod
            prms("dep001_cod") = dep001_cod
            prms("dep002_cod") = dep002_cod
            prms("srv_cod") = srv_cod
            prms("rcv_post_cod") = rcv_post_cod
            prms("rcv_oth_bsh_cod") = rcv_oth_bsh_cod
            ' Returns an empty table when no pattern is registered; per the class remarks, any
            ' PckPkgIptPtnCod other than "1" attaches the receiving office copy.
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

    End Class
End Namespace
