' Reads the delivery-group rows for one group code, each joined to its customer-master details,
' limited to the current company member, PC and login scope from SystemContext.
' GetKokyakuGroupDetailData builds the SELECT as text and runs it through a PreparedQuery made
' from the caller's DataAccess. It returns the filled DataTable ordered by kokyaku_long_cd. The
' class takes every other member from the Z01I01V01.Entity.T070GrpDlivryPlcMst base it inherits.
Option Explicit On
Option Strict On

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection

Public Class EntT070GrpDlivryPlcMst
    Inherits Z01I01V01.Entity.T070GrpDlivryPlcMst

#Region "指定顧客の全件取得処理"
    ''' <summary>
    ''' argTodoke_group_cd is compared against the right-trimmed stored code, so a value with
    ''' trailing blanks matches nothing. Each SystemContext value and the argument are inlined as
    ''' literals by GetSqlCharForString.
    ''' </summary>
    Public Shared Function GetKokyakuGroupDetailData(ByVal dAccess As DataAccess, ByVal argTodoke_group_cd As String) As DataTable
        Dim ret As New DataTable
        Dim stbSql As New System.Text.StringBuilder
        Dim pQuery As PreparedQuery = Nothing

        '取得結果を取得する
        stbSql.AppendLine(" SELECT                 ")
        stbSql.AppendLine(" CG.com_member_id           ")
        stbSql.AppendLine(",CG.com_pc_id               ")
        stbSql.AppendLine(",CG.login_group_id          ")
        stbSql.AppendLine(",CG.login_user_id           ")
        stbSql.AppendLine(",CG.kokyaku_long_cd               ")
        stbSql.AppendLine(",kokyaku_long_cd AS gen_kokyaku_long_cd        ")
        stbSql.AppendLine(",CG.todoke_group_cd               ")
        stbSql.AppendLine(",CG.todoke_group_nm               ")
        stbSql.AppendLine(",CM.kokyaku_key_cd ")
        stbSql.AppendLine(",CM.kokyaku_tel ")
        stbSql.AppendLine(",CM.kokyaku_zip ")
        stbSql.AppendLine(",CM.kokyaku_adr1")
        stbSql.AppendLine(",CM.kokyaku_adr2")
        stbSql.AppendLine(",CM.kokyaku_adr3")
        stbSql.AppendLine(",CM.kokyaku1_nm ")
        stbSql.AppendLine(",CM.kokyaku2_nm ")
        stbSql.AppendLine(",CM.keisho_kbn ")
        stbSql.AppendLine(",CM.mail1_adr ")
        stbSql.AppendLine(",CM.mail2_adr ")
        stbSql.AppendLine(",CM.kyokudome_kbn ")
        stbSql.AppendLine(",CM.haitatsumail_kbn ")
        stbSql.AppendLine(",CM.saihaitatsumail_kbn ")
        stbSql.AppendLine(" FROM                    ")
        stbSql.AppendLine("   T070GrpDlivryPlcMst AS CG       ")
        stbSql.AppendLine("   ,T070CliMst         AS CM       ")
        ' The constant condition lets every filter below start with AND, so filters can be added
        ' or removed without special handling of the first one.
        stbSql.AppendLine(" WHERE 1 = 1             ")

        '*** 共通処理 ****
        '法人コード
        stbSql.AppendLine(" AND CG.com_member_id = " & Utility.SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))

        'PCコード
        stbSql.AppendLine(" AND CG.com_pc_id = " & Utility.SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        ' When CommonCust is 0, rows belong to one user: the group column must hold a single blank
        ' (String.Empty.PadRight(1)) and the user column must hold the login user. Otherwise rows
        ' are shared by the login group, and the user column is not checked.
        If SystemContext.CommonCust = 0 Then
            stbSql.AppendLine(" AND CG.login_group_id = " & Utility.SqlHelper.GetSqlCharForString(String.Empty.PadRight(1)))
            stbSql.AppendLine(" AND CG.login_user_id = " & Utility.SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

        Else
            'ログイン営業所
            stbSql.AppendLine(" AND CG.login_group_id = " & Utility.SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        End If

        '届けグループコード
        stbSql.AppendLine(" AND RTRIM(CG.todoke_group_cd) = " & Utility.SqlHelper.GetSqlCharForString(argTodoke_group_cd))

        '共通処理(T070主テーブルと枝番の突合)
        stbSql.AppendLine(" AND RTRIM(CM.kokyaku_long_seq) = RTRIM(CG.kokyaku_long_cd)  ")
        ' Together with the RTRIM match above, this works as an inner join. A group row whose
        ' customer code has no master row of kind '1' is dropped. Only group rows with del_kbn '0'
        ' are returned.
        stbSql.AppendLine(" AND CM.kokyaku_otodoke_sbt = '1'  ")
        stbSql.AppendLine(" AND CG.del_kbn = '0'  ")

        stbSql.AppendLine(" ORDER BY")
        stbSql.AppendLine("   CG.kokyaku_long_cd")

        Try
            pQuery = dAccess.CreatePreparedQuery(stbSql.ToString)
            Call pQuery.Fill(ret)

        Catch ex As System.Exception
            Throw ex
        Finally
            ' pQuery is still Nothing if CreatePreparedQuery throws, and this check avoids a
            ' second exception in Finally. Otherwise the query is disposed whether or not Fill
            ' succeeded.
            If Not pQuery Is Nothing Then
                Call pQuery.Dispose()
            End If
        End Try

        Return ret
    End Function
#End Region

End Class
