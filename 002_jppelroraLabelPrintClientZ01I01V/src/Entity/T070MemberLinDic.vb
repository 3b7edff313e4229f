Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper
Namespace Entity
''' <summary>
''' Read access to T070MemberLinDic, the login-user records.
''' </summary>
Public Class T070MemberLinDic

    ''' <summary>ログインユーザーDIC</summary>
    ''' <returns></returns>
    Public Shared Function GetMemberLinDic(ByVal ComMemberID As String, ByVal ComPcID As String, ByVal LoginUserID As String) As DataRow
        ' Stays Nothing when no row matches, so callers get Nothing rather than an exception for
        ' an unknown user or an out-of-range record.
        Dim FirstRow As DataRow = Nothing

        ' Declared before the Try so both the Catch block and the code after the Try can dispose
        ' it.
        Dim PstmData As PreparedQuery = Nothing
        Dim sqlStr As New StringBuilder
        Dim dt As DataTable

        dt = New DataTable()
        sqlStr.Append(" SELECT                        ")
        sqlStr.Append("   *                           ")
        sqlStr.Append(" FROM T070MemberLinDic         ")
        ' All three keys are spliced into the SQL text through GetSqlCharForString rather than
        ' bound as parameters.
        sqlStr.Append(" WHERE com_member_id         = " + GetSqlCharForString(ComMemberID))
        sqlStr.Append(" AND   com_pc_id             = " + GetSqlCharForString(ComPcID))
        sqlStr.Append(" AND   login_user_id         = " + GetSqlCharForString(LoginUserID))
        ' Both bounds compare against the value from ConvertSqlDataToLng and are inclusive: with
        ' start 3 and end 5, a value of 3 or 5 matches but 6 does not.
        sqlStr.Append(" AND   apl_stt_ymd          <= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)
        sqlStr.Append(" AND   apl_tmt_ymd          >= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)

        Try
            PstmData = DataAccess.GetInstance.CreatePreparedQuery(sqlStr.ToString)
            PstmData.Fill(dt)
            ' If several rows match, only the first in returned order is kept.
            If dt.Rows.Count > 0 Then

                FirstRow = dt.Rows(0)
            End If
        Catch ex As Exception
            ' Disposed here because the rethrow below skips the disposal after the Try.
            If Not PstmData Is Nothing Then
                PstmData.Dispose()
            End If
            Utility.WriteErrLog.Write(ex, False)
            ' The SQL text is logged as a separate entry after the exception, so the log shows
            ' which statement failed.
            Utility.WriteErrLog.Write(New ApplicationException("SQL:" & sqlStr.ToString), False)
            Throw ex
        End Try

        ' Reached only on success, since the failure path has already disposed the query.
        If Not PstmData Is Nothing Then
            PstmData.Dispose()
        End If

        Return FirstRow
    End Function

End Class
End Namespace
