' Reads the T070MemberHndlngPlcLnkageDic table, in which each row pairs one member/PC/login-user
' triple (the com_* columns) with a second triple (the syu_* columns) over an apl_stt_ymd to
' apl_tmt_ymd range. Each shared method builds its SQL as text in a StringBuilder and passes every
' value through SqlHelper.GetSqlCharForString. It then hands the text to
' DataAccess.GetInstance.CreatePreparedQuery and either fills a DataTable or takes the first row.
' The list methods shape rows into DISPLAY_MEMBER and VALUE_MEMBER columns, and the Check methods
' reduce the result to whether any row came back. The logged-in IDs and the SQLType switch come
' from SystemContext, so these must be populated before any method other than FindByPrimaryKey is
' called.
Imports System.Text
Imports System.Runtime.InteropServices
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Entity
''' <summary>
''' Shared query helpers over T070MemberHndlngPlcLnkageDic. Except FindByPrimaryKey, each method
''' filters on the logged-in IDs held in SystemContext, and every method
''' disposes its query in Finally.
''' </summary>
Public Class T070MemberHndlngPlcLnkageDic

#Region "FindByPrimaryKey"
    ''' <summary>プライマリキーによる検索</summary>
    ''' <param name="com_member_id">管理者ID</param>
    ''' <param name="com_pc_id">PCID</param>
    ''' <param name="login_user_id">ログインユーザーID</param>
    ''' <param name="syu_com_member_id">出荷先ID</param>
    ''' <param name="syu_com_pc_id">出荷先PCID</param>
    ''' <param name="syu_login_user_id">出荷先ログインユーザーID</param>
    ''' <param name="apl_stt_ymd">適用開始日</param>
    Public Shared Function FindByPrimaryKey( _
    ByVal com_member_id As String, _
    ByVal com_pc_id As String, _
    ByVal login_user_id As String, _
    ByVal syu_com_member_id As String, _
    ByVal syu_com_pc_id As String, _
    ByVal syu_login_user_id As String, _
    ByVal apl_stt_ymd As String _
    ) As DataRow

        Dim returnRow As DataRow = Nothing
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.Append(" SELECT              ")
        SQLData.Append(" *                   ")
        SQLData.Append(" FROM                ")
        SQLData.Append(" T070MemberHndlngPlcLnkageDic       ")
        ' WHERE 1 = 1 is always true, so every later filter can begin with AND no matter which
        ' filter comes first.
        SQLData.Append(" WHERE 1 = 1         ")
        ' Only rows whose del_kbn is '0' can match. All seven key columns must also match, and
        ' GetFirstRow below keeps just the first row, so any further matches would be ignored.
        SQLData.Append(" AND del_kbn = '0'   ")
        SQLData.Append(" AND com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(com_member_id))
        SQLData.Append(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(com_pc_id))
        SQLData.Append(" AND login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(login_user_id))
        SQLData.Append(" AND syu_com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(syu_com_member_id))
        SQLData.Append(" AND syu_com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(syu_com_pc_id))
        SQLData.Append(" AND syu_login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(syu_login_user_id))
        SQLData.Append(" AND apl_stt_ymd = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(apl_stt_ymd))

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)

            ' The row is taken before Finally disposes the query, so returnRow is the only thing
            ' that leaves the method.
            returnRow = PstmData.GetFirstRow

            Return returnRow

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function

#End Region

    ''' <summary>ログインユーザーID(Member)リストを取得</summary>
    ''' <returns></returns>
    Public Shared Function GetMemberUserList() As DataTable
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.Append(" SELECT              ")
        ' DISPLAY_MEMBER joins the three destination names with single spaces. With +
        ' concatenation on SQL Server's default settings, a null in any part makes the whole value
        ' null.
        SQLData.Append(" syu_com_member_nm + ' ' +  syu_com_pc_nm  + ' ' +  syu_login_user_nm as [DISPLAY_MEMBER]    ")
        ' VALUE_MEMBER joins the destination IDs with commas, so M1, P1 and U1 give "M1,P1,U1".
        ' Unlike the two methods below, this one applies no RTRIM, so any trailing blanks stored
        ' in an ID remain inside the key.
        SQLData.Append(",syu_com_member_id + ',' +  syu_com_pc_id  + ',' +  syu_login_user_id as [VALUE_MEMBER]   ")
        SQLData.Append(" FROM                ")
        SQLData.Append(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.Append(" WHERE 1 = 1         ")
        SQLData.Append(" AND com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.Append(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.Append(" AND login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        ' Only syu_com_member_id is sorted, so rows that share a member have no defined order
        ' between them.
        SQLData.Append(" ORDER BY syu_com_member_id  ")

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)

            PstmData.Fill(dt)

            Return dt

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Lists rows in which the logged-in triple is either the com side or the syu side and that
    ''' apply today, labelled by syu_entry_nm and keyed by the syu triple.
    ''' </summary>
    Public Shared Function GetSakiMemberUserList() As DataTable
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.AppendLine(" SELECT              ")
        SQLData.AppendLine(" syu_entry_nm as [DISPLAY_MEMBER]   ")
        ' RTRIM strips trailing blanks from each ID before joining, so "M1  ", "P1" and "U1" yield
        ' "M1,P1,U1" and a caller splitting on commas gets clean parts.
        SQLData.AppendLine(" ,RTRIM(syu_com_member_id) + ',' +  RTRIM(syu_com_pc_id)  + ',' + RTRIM(syu_login_user_id) as [VALUE_MEMBER]")
        ' Every table column is appended after the two computed columns, so callers can read any
        ' field of the chosen row from the same DataTable.
        SQLData.AppendLine(" ,T070MemberHndlngPlcLnkageDic.*    ")
        SQLData.AppendLine(" FROM                ")
        SQLData.AppendLine(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.AppendLine(" WHERE 1 = 1         ")
        ' The outer brackets hold the two OR alternatives together. Because AND binds tighter than
        ' OR, dropping them would apply the date filter added below only to the syu-side
        ' alternative.
        SQLData.AppendLine(" AND (( ")
        SQLData.AppendLine("  com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        SQLData.AppendLine(" ) OR ( ")
        SQLData.AppendLine("  syu_com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND syu_com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND syu_login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        SQLData.AppendLine(" )) ")
        ' SQLType 0 takes the Format(now(), 'yyyymmdd') form and any other value takes CONVERT
        ' style 112. Both yield today as an eight-character yyyymmdd string. BETWEEN is inclusive,
        ' so a row whose apl_tmt_ymd equals today still matches.
        If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.SysInfo.SQLType = 0 Then
            SQLData.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN apl_stt_ymd AND apl_tmt_ymd ")
        Else
            SQLData.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN apl_stt_ymd AND apl_tmt_ymd ")
        End If
        ' The sort follows the three parts of VALUE_MEMBER in order.
        SQLData.AppendLine(" ORDER BY syu_com_member_id,syu_com_pc_id,syu_login_user_id ")

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)

            PstmData.Fill(dt)

            Return dt

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function
    ''' <summary>
    ''' Uses the same filter as GetSakiMemberUserList, but labels rows with the moto_* names and
    ''' keys them by the com-side triple instead of the syu-side one.
    ''' </summary>
    Public Shared Function GetMotoMemberUserList() As DataTable
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.AppendLine(" SELECT              ")
        SQLData.AppendLine(" moto_com_member_nm + ' ' +  moto_com_pc_nm  + ' ' +  moto_login_user_nm as [DISPLAY_MEMBER]   ")
        ' This key is built from com_member_id, com_pc_id and login_user_id with RTRIM, in the
        ' same comma-joined form as the syu-side key above.
        SQLData.AppendLine(" ,RTRIM(com_member_id) + ',' +  RTRIM(com_pc_id)  + ',' + RTRIM(login_user_id) as [VALUE_MEMBER] ")
        SQLData.AppendLine(" ,T070MemberHndlngPlcLnkageDic.*    ")
        SQLData.AppendLine(" FROM                ")
        SQLData.AppendLine(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.AppendLine(" WHERE 1 = 1         ")
        SQLData.AppendLine(" AND (( ")
        SQLData.AppendLine("  com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        SQLData.AppendLine(" ) OR ( ")
        SQLData.AppendLine("  syu_com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND syu_com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND syu_login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        SQLData.AppendLine(" )) ")
        If jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.SysInfo.SQLType = 0 Then
            SQLData.AppendLine(" AND Format(now(), 'yyyymmdd') BETWEEN apl_stt_ymd AND apl_tmt_ymd ")
        Else
            SQLData.AppendLine(" AND CONVERT(varchar(8), GETDATE(), 112) BETWEEN apl_stt_ymd AND apl_tmt_ymd ")
        End If
        ' After the com-side IDs, rows are sorted by the moto names, so several rows for one com
        ' triple appear in name order.
        SQLData.AppendLine(" ORDER BY com_member_id,com_pc_id,login_user_id,moto_com_member_nm,moto_com_pc_nm,moto_login_user_nm  ")

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)

            PstmData.Fill(dt)

            Return dt

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Returns the com-side IDs plus syu_login_user_id for rows whose syu side is the logged-in
    ''' member and PC and whose range covers the value from ConvertSqlDataToLng.
    ''' </summary>
    Public Shared Function GetSyukkaSakiData() As DataTable
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.AppendLine(" SELECT              ")
        SQLData.AppendLine(" com_member_id       ")
        SQLData.AppendLine(",com_pc_id           ")
        SQLData.AppendLine(",login_user_id       ")
        SQLData.AppendLine(",syu_login_user_id   ")
        SQLData.AppendLine(" FROM                ")
        SQLData.AppendLine(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.AppendLine(" WHERE 1 = 1         ")
        ' The logged-in user ID is not part of this filter, so rows for every syu_login_user_id
        ' under this member and PC are returned.
        SQLData.AppendLine(" AND syu_com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND syu_com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        ' The same ConvertSqlDataToLng expression bounds both ends, so a row qualifies when
        ' apl_stt_ymd <= value <= apl_tmt_ymd, with both ends inclusive.
        SQLData.AppendLine(" AND apl_stt_ymd <= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)
        SQLData.AppendLine(" AND apl_tmt_ymd >= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)
        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)
            PstmData.Fill(dt)

            Return dt

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Works like GetSyukkaSakiData with the sides swapped: it filters on the com-side member and
    ''' PC and returns the syu-side member and PC IDs along with both user IDs.
    ''' </summary>
    Public Shared Function GetSyukkaSakiData2() As DataTable
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.AppendLine(" SELECT              ")
        SQLData.AppendLine(" syu_com_member_id   ")
        SQLData.AppendLine(",syu_com_pc_id       ")
        SQLData.AppendLine(",login_user_id       ")
        SQLData.AppendLine(",syu_login_user_id   ")
        SQLData.AppendLine(" FROM                ")
        SQLData.AppendLine(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.AppendLine(" WHERE 1 = 1         ")
        ' As in GetSyukkaSakiData, only the member and PC are matched here and login_user_id is
        ' left open.
        SQLData.AppendLine(" AND com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND apl_stt_ymd <= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)
        SQLData.AppendLine(" AND apl_tmt_ymd >= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)
            PstmData.Fill(dt)

            Return dt

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function
    ''' <summary>
    ''' Returns True when at least one row names the logged-in member as syu_com_member_id and
    ''' carries the PytClnHndlngPlcDiv value chosen from Kbn.
    ''' </summary>
    Public Shared Function CheckPaySaki(ByVal Kbn As String) As Boolean
        Dim bolRet As Boolean = False
        Dim Data As DataTable = New DataTable()
        Dim Pay As String
        Dim PstmData As PreparedQuery = Nothing
        Dim SQLData As New StringBuilder

        ' Only the exact string "0" maps to "0". Any other value, such as "2", maps to "1", so the
        ' query always compares against one of these two codes.
        If Kbn = "0" Then
            Pay = "0"
        Else
            Pay = "1"
        End If

        SQLData.AppendLine(" SELECT ")
        SQLData.AppendLine("     com_member_id ")
        SQLData.AppendLine(" FROM T070MemberHndlngPlcLnkageDic ")
        ' Neither PC ID, login user ID nor the apl_stt_ymd/apl_tmt_ymd range is checked here, so a
        ' row from any PC or period counts.
        SQLData.AppendLine(" WHERE T070MemberHndlngPlcLnkageDic.syu_com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine("   AND T070MemberHndlngPlcLnkageDic.PytClnHndlngPlcDiv  = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(Pay))
        Try
            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)
            PstmData.Fill(Data)
            ' bolRet stays False when no row is found. An exception skips this test and is
            ' rethrown only after Finally has disposed the query.
            If Data.Rows.Count > 0 Then
                bolRet = True
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Not PstmData Is Nothing Then PstmData.Dispose()
        End Try
        Return bolRet
    End Function
    ''' <summary>
    ''' Returns True when the logged-in member, PC and user own at least one com-side row whose
    ''' range covers the ConvertSqlDataToLng value.
    ''' </summary>
    Public Shared Function CheckRecord() As Boolean
        Dim dt As New DataTable
        Dim PstmData As PreparedQuery = Nothing

        Dim SQLData As New StringBuilder

        SQLData.AppendLine(" SELECT              ")
        SQLData.AppendLine(" com_member_id       ")
        SQLData.AppendLine(",com_pc_id           ")
        SQLData.AppendLine(",login_user_id       ")
        SQLData.AppendLine(",syu_login_user_id   ")
        SQLData.AppendLine(" FROM                ")
        SQLData.AppendLine(" T070MemberHndlngPlcLnkageDic       ")
        SQLData.AppendLine(" WHERE 1 = 1         ")
        SQLData.AppendLine(" AND com_member_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        SQLData.AppendLine(" AND com_pc_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        SQLData.AppendLine(" AND login_user_id = " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID))
        SQLData.AppendLine(" AND apl_stt_ymd <= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)
        SQLData.AppendLine(" AND apl_tmt_ymd >= " & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.ConvertSqlDataToLng)

        Try

            PstmData = DataAccess.GetInstance.CreatePreparedQuery(SQLData.ToString)
            PstmData.Fill(dt)

            ' Returning from inside Try still runs Finally, so the query is disposed on both the
            ' True path and the False path.
            If dt.Rows.Count > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception

            Throw ex

        Finally

            If Not PstmData Is Nothing Then PstmData.Dispose()

        End Try

    End Function

End Class
End Namespace
