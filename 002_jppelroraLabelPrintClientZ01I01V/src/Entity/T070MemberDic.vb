Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity
    ''' <summary>
    '''     会員区分辞書（T070MemberDic）の読込み。行は会員・PCごとに適用期間（apl_stt_ymd～apl_tmt_ymd、数値の yyyymmdd）を持つ
    ''' </summary>
    Public Class T070MemberDic

        ''' <summary>
        '''     ログイン中の会員・PCの、今日が適用期間内の行（無ければ Nothing）
        ''' </summary>
        Public Shared Function GetCurrentComMemberInfo() As DataRow
            Return SelectMemberRow(SystemContext.ComMemberID, SystemContext.ComPcID, True)
        End Function

        ''' <summary>
        '''     ログイン中の会員・PCの、今日までに適用が始まった最も新しい行（適用期間が終わっていても返す。無ければ Nothing）
        ''' </summary>
        Public Shared Function GetCurrentComMemberInfoPrev() As DataRow
            Return SelectMemberRow(SystemContext.ComMemberID, SystemContext.ComPcID, False)
        End Function

        ''' <summary>
        '''     指定の会員・PCが冷凍・冷蔵（FrzUtlPbyFlg = "1"）を使えるか
        ''' </summary>
        Public Shared Function GetFrzUtlPbyFlg(ByVal comMemberID As String, ByVal comPcID As String) As Boolean
            Dim row As DataRow = SelectMemberRow(comMemberID, comPcID, True)
            ' A missing row or any value other than "1" gives False.
            Return row IsNot Nothing AndAlso DBHelper.GetString(row("FrzUtlPbyFlg")) = "1"
        End Function

        ''' <summary>
        ''' With currentOnly True, a row must cover today at both ends. With False, only apl_stt_ymd
        ''' &lt;= today is required. Because of the descending sort, the first row is the latest one
        ''' that has already started.
        ''' </summary>
        Private Shared Function SelectMemberRow(ByVal comMemberID As String, ByVal comPcID As String, ByVal currentOnly As Boolean) As DataRow
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT * FROM T070MemberDic")
            sql.AppendLine(" WHERE com_member_id = :com_member_id")
            sql.AppendLine("   AND com_pc_id = :com_pc_id")
            sql.AppendLine("   AND apl_stt_ymd <= :today")
            ' For example, a row whose period ended yesterday is skipped when currentOnly is True,
            ' but it can be returned when currentOnly is False.
            If currentOnly Then sql.AppendLine("   AND apl_tmt_ymd >= :today")
            sql.AppendLine(" ORDER BY apl_stt_ymd DESC")

            Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                query.SetString("com_member_id", comMemberID)
                query.SetString("com_pc_id", comPcID)
                ' Today is turned into an integer yyyymmdd from the local clock so it compares
                ' numerically with the numeric period columns; the other entities here use
                ' MasterQuery.Today() instead.
                query.SetInt("today", CInt(Date.Now.ToString("yyyyMMdd")))
                ' GetFirstRow takes the top row of the descending sort, so only one row is
                ' returned even if several match.
                Return query.GetFirstRow()
            End Using
        End Function

    End Class
End Namespace
