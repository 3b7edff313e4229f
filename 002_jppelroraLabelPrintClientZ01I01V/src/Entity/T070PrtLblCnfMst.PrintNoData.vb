Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ' 印刷ラベル設定：送り状番号から設定を引くメンバー
    Partial Public Class T070PrtLblCnfMst

        ''' <summary>
        ''' ログイン中のユーザーが今日使える印刷ラベル設定を取得する
        ''' </summary>
        ''' <param name="argData">発送データ（使わない）</param>
        ''' <param name="argPrintNo">送り状番号（空文字はすべての送り状）</param>
        ''' <returns>T070PrtLblCnfMst の行（comprint_no、yobi5_kbn、yobi9_kbn、convenience_uketori_kbn ...）</returns>
        Public Shared Function GetPrintNoData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal argPrintNo As String) As DataTable
            ' Rows must match all four owner keys from SystemContext and must also have a validity
            ' period that covers today.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070PrtLblCnfMst   ")
            sql.AppendLine(" WHERE com_member_id = :com_member_id ")
            sql.AppendLine(" AND com_pc_id = :com_pc_id ")
            sql.AppendLine(" AND login_group_id = :login_group_id ")
            sql.AppendLine(" AND login_user_id = :login_user_id ")
            ' BETWEEN includes both ends, so a setting whose period starts or ends today still
            ' matches.
            sql.AppendLine(" AND :today BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ")
            prms("com_member_id") = SystemContext.ComMemberID
            prms("com_pc_id") = SystemContext.ComPcID
            prms("login_group_id") = SystemContext.LoginGroupID
            prms("login_user_id") = SystemContext.LoginUserID
            prms("today") = MasterQuery.Today()
            ' Nothing and "" add no filter, so every valid setting is returned. A whitespace-only
            ' argument is not empty: it is trimmed to "" and then filters on comprint_no = "".
            If Not String.IsNullOrEmpty(argPrintNo) Then
                sql.AppendLine(" AND comprint_no = :comprint_no ")
                prms("comprint_no") = argPrintNo.Trim()
            End If
            ' Sorting by number and then branch number puts each number's lowest branch first.
            ' GetYobi5Kbn depends on this order.
            sql.AppendLine(" ORDER BY comprint_no, comprint_eda_no ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 送り状の型（yobi5_kbn）を取得する
        ''' </summary>
        ''' <param name="argPrintNo">送り状番号</param>
        ''' <returns>yobi5_kbn（"2" は料金後納の書式）。設定が無いときは空文字</returns>
        Public Shared Function GetYobi5Kbn(ByVal argPrintNo As String) As String
            ' The value comes from the first row, which is the lowest comprint_eda_no valid today.
            ' With an empty argPrintNo, it comes from the lowest comprint_no overall.
            Dim dt As DataTable = GetPrintNoData(Nothing, argPrintNo)
            If dt.Rows.Count = 0 Then
                Return String.Empty
            End If
            Return Byd.Connection.DBHelper.GetString(dt.Rows(0)("yobi5_kbn"))
        End Function

    End Class
End Namespace
