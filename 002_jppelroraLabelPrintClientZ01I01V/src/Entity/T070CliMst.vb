Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 顧客マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 顧客はログインユーザーのもの（CommonCust 0。login_group_id は空白）か、ログイングループの共用
    ''' （CommonCust 1）。顧客種別は "1":ご依頼主、"2":お届け先、"3":集荷先。
    ''' </remarks>
    Public Class T070CliMst

        ''' <summary>
        ''' 画面に写す顧客の項目
        ''' </summary>
        Public Structure ProductRow
            ''' <summary>
            ''' The fields are the 17 columns that ConvertDrToStructure copies, all held as strings.
            ''' </summary>
            Public kokyaku_key_cd As String
            Public kokyaku1_nm As String
            Public kokyaku2_nm As String
            Public keisho_kbn As String
            Public kokyaku_zip As String
            Public kokyaku_adr1 As String
            Public kokyaku_adr2 As String
            Public kokyaku_adr3 As String
            Public kokyaku_tel As String
            Public mail1_adr As String
            Public todokemail_kbn As String
            Public haitatsumail_kbn As String
            Public saihaitatsumail_kbn As String
            Public kyokudomemail_kbn As String
            Public kyokudome_kbn As String
            Public kiji1 As String
            Public kiji2 As String
        End Structure

        ''' <summary>
        ''' 顧客通番で顧客を取得する
        ''' </summary>
        ''' <param name="kokyaku_long_seq">顧客通番</param>
        ''' <returns>T070CliMst の行（0 件または 1 件）</returns>
        Public Shared Function FindByPrimaryKey(ByVal kokyaku_long_seq As String) As DataTable
            ' Unlike GetKokyakuData and GetKokyakuDataByTel, this lookup has no owner or
            ' customer-type filter, so it returns the row for this sequence number whoever is
            ' logged in.
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070CliMst         ")
            sql.AppendLine(" WHERE kokyaku_long_seq = :kokyaku_long_seq ")

            Dim prms As New Dictionary(Of String, String)
            prms("kokyaku_long_seq") = kokyaku_long_seq
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 顧客コードで顧客を取得する
        ''' </summary>
        ''' <param name="kokyaku_key_cd">顧客コード</param>
        ''' <param name="kokyaku_sbt">顧客種別（"1":ご依頼主、"2":お届け先、"3":集荷先）</param>
        ''' <returns>T070CliMst の行（顧客通番順）</returns>
        Public Shared Function GetKokyakuData(ByVal kokyaku_key_cd As String, ByVal kokyaku_sbt As String) As DataTable
            ' Only the key-code condition and its parameter are built here. SelectKokyaku adds the
            ' owner and type filters, and the same prms dictionary goes to AppendOwnerCondition.
            Dim prms As New Dictionary(Of String, String)
            prms("kokyaku_key_cd") = kokyaku_key_cd
            Return SelectKokyaku(Nothing, " AND kokyaku_key_cd = :kokyaku_key_cd ", kokyaku_sbt, prms)
        End Function

        ''' <summary>
        ''' 電話番号で顧客を取得する
        ''' </summary>
        ''' <param name="kokyaku_tel">電話番号（数字だけ。マスタの "-"・"("・")" は除いて比べる）</param>
        ''' <param name="kokyaku_sbt">顧客種別（"1":ご依頼主、"2":お届け先、"3":集荷先）</param>
        ''' <param name="dAccess">データアクセス（Nothing は共有のインスタンス）</param>
        ''' <returns>T070CliMst の行（顧客通番順）</returns>
        Public Shared Function GetKokyakuDataByTel(ByVal kokyaku_tel As String, ByVal kokyaku_sbt As String, ByVal dAccess As DataAccess) As DataTable
            Dim prms As New Dictionary(Of String, String)
            prms("kokyaku_tel") = kokyaku_tel
            ' Only the stored number is stripped of "-", "(" and ")", so "03-1234-5678" and
            ' "(03)1234-5678" both match "0312345678". The argument is bound as given, so it must
            ' already be digits only. Other characters, such as spaces in the stored number, are
            ' not removed.
            Return SelectKokyaku(dAccess, " AND REPLACE(REPLACE(REPLACE(kokyaku_tel, '-', ''), '(', ''), ')', '') = :kokyaku_tel ", kokyaku_sbt, prms)
        End Function

        ''' <summary>
        ''' 顧客マスタの行を画面用の項目に写す
        ''' </summary>
        ''' <param name="dr">T070CliMst の行</param>
        Public Shared Function ConvertDrToStructure(ByVal dr As DataRow) As ProductRow
            ' Each column goes through DBHelper.GetString. The row must contain all 17 columns,
            ' because the DataRow indexer throws ArgumentException for a missing column name.
            Dim row As New ProductRow
            row.kokyaku_key_cd = DBHelper.GetString(dr("kokyaku_key_cd"))
            row.kokyaku1_nm = DBHelper.GetString(dr("kokyaku1_nm"))
            row.kokyaku2_nm = DBHelper.GetString(dr("kokyaku2_nm"))
            row.keisho_kbn = DBHelper.GetString(dr("keisho_kbn"))
            row.kokyaku_zip = DBHelper.GetString(dr("kokyaku_zip"))
            row.kokyaku_adr1 = DBHelper.GetString(dr("kokyaku_adr1"))
            row.kokyaku_adr2 = DBHelper.GetString(dr("kokyaku_adr2"))
            row.kokyaku_adr3 = DBHelper.GetString(dr("kokyaku_adr3"))
            row.kokyaku_tel = DBHelper.GetString(dr("kokyaku_tel"))
            row.mail1_adr = DBHelper.GetString(dr("mail1_adr"))
            row.todokemail_kbn = DBHelper.GetString(dr("todokemail_kbn"))
            row.haitatsumail_kbn = DBHelper.GetString(dr("haitatsumail_kbn"))
            row.saihaitatsumail_kbn = DBHelper.GetString(dr("saihaitatsumail_kbn"))
            row.kyokudomemail_kbn = DBHelper.GetString(dr("kyokudomemail_kbn"))
            row.kyokudome_kbn = DBHelper.GetString(dr("kyokudome_kbn"))
            row.kiji1 = DBHelper.GetString(dr("kiji1"))
            row.kiji2 = DBHelper.GetString(dr("kiji2"))
            Return row
        End Function

        ''' <summary>
        ''' ログイン中の会員・PC（とユーザーまたはグループ）の、顧客種別の顧客を条件で取得する
        ''' </summary>
        Private Shared Function SelectKokyaku(ByVal dAccess As DataAccess, ByVal condition As String, ByVal kokyaku_sbt As String, ByVal prms As Dictionary(Of String, String)) As DataTable
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070CliMst         ")
            ' "1 = 1" lets the owner, type and caller conditions that follow each start with AND.
            sql.AppendLine(" WHERE 1 = 1             ")
            ' The owner filter is driven by SystemContext.CommonCust and writes into the caller's
            ' prms dictionary, so it must run before the query is filled.
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonCust)
            ' Each type checks its own flag column. A customer with several flags set to '1' is
            ' found under each of those types. Any other value, such as an empty string, adds no
            ' type filter and returns customers of all types.
            Select Case kokyaku_sbt
                Case "1"
                    sql.AppendLine(" AND kokyaku_goirai_sbt = '1' ")
                Case "2"
                    sql.AppendLine(" AND kokyaku_otodoke_sbt = '1' ")
                Case "3"
                    sql.AppendLine(" AND kokyaku_syuka_sbt = '1' ")
            End Select
            ' The caller's condition is appended verbatim after the type filter, so it must begin
            ' with AND.
            sql.AppendLine(condition)
            ' Sorting by sequence number makes the first row the oldest-registered match when a
            ' key or phone number is shared.
            sql.AppendLine(" ORDER BY kokyaku_long_seq ")
            Return MasterQuery.Fill(dAccess, sql.ToString, prms)
        End Function

    End Class
End Namespace
