Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 商品マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 商品はログインユーザーのもの（CommonPdt 0。login_group_id は空白）か、ログイングループの共用
    ''' （CommonPdt 1）。
    ''' </remarks>
    Public Class T070PdtMst

        ''' <summary>
        ''' 画面に写す商品の項目
        ''' </summary>
        Public Structure ProductRow
            ''' <summary>
            ''' Every field is a String, including quantity, weight and unit price. GetPostRow does
            ''' no numeric conversion, so parsing belongs to whoever reads these fields.
            ''' </summary>
            Public shohin_cd As String
            Public shohin_nm As String
            Public shohin_suryo As String
            Public shohin_jyuryo As String
            Public shohin_tanka As String
            Public tax_rate_kbn As String
            Public size_kbn As String
            Public horei_sbt As String
            Public kakitome_security_sbt As String
            Public waremono_kbn As String
            Public namamono_kbn As String
            Public binrui_kbn As String
            Public sakasama_ng_kbn As String
            Public shitadumi_ng_kbn As String
            ''' <summary>
            ''' The ten remark columns shohin_biko01 to shohin_biko10 are copied one to one, with no
            ''' merging or trimming.
            ''' </summary>
            Public shohin_biko01 As String
            Public shohin_biko02 As String
            Public shohin_biko03 As String
            Public shohin_biko04 As String
            Public shohin_biko05 As String
            Public shohin_biko06 As String
            Public shohin_biko07 As String
            Public shohin_biko08 As String
            Public shohin_biko09 As String
            Public shohin_biko10 As String
        End Structure

        ''' <summary>
        ''' 商品コードで商品を取得する
        ''' </summary>
        ''' <param name="shohin_cd">商品コード</param>
        ''' <returns>T070PdtMst の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey(ByVal shohin_cd As String) As DataRow
            ' The product code alone does not pick the row. The ownership filter that
            ' AppendOwnerCondition adds for SystemContext.CommonPdt also applies, so the same code
            ' can resolve to a different row, or to none, depending on CommonPdt.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070PdtMst         ")
            sql.AppendLine(" WHERE shohin_cd = :shohin_cd ")
            prms("shohin_cd") = shohin_cd
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            ' There is no ORDER BY, so if the filters ever let several rows through, the row
            ' FirstRow returns depends on the database's order.
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 商品コードで、セット商品のコードでない商品を取得する
        ''' </summary>
        ''' <param name="shohin_cd">商品コード</param>
        ''' <param name="dAccess">データアクセス（Nothing は共有のインスタンス）</param>
        ''' <returns>T070PdtMst の行。無いとき、またはセット商品のコードのときは Nothing</returns>
        Public Shared Function FindByPrimaryKeyNotSetShohin(ByVal shohin_cd As String, ByVal dAccess As DataAccess) As DataRow
            ' This is the same lookup as FindByPrimaryKey, but a code is rejected when
            ' T070GrpPdtMst lists it as a setshohin_cd. The subquery is correlated to the outer
            ' row through alias P.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070PdtMst AS P    ")
            sql.AppendLine(" WHERE shohin_cd = :shohin_cd ")
            ' All four owner columns must match, so only a set definition for the same member, PC,
            ' group and user hides the product. For example, a group row with setshohin_cd "A001"
            ' for this owner makes a lookup of "A001" return Nothing even though T070PdtMst holds
            ' that row.
            sql.AppendLine(" AND NOT EXISTS (SELECT 1 FROM T070GrpPdtMst AS G ")
            sql.AppendLine("                 WHERE G.com_member_id = P.com_member_id AND G.com_pc_id = P.com_pc_id ")
            sql.AppendLine("                 AND G.login_group_id = P.login_group_id AND G.login_user_id = P.login_user_id ")
            sql.AppendLine("                 AND G.setshohin_cd = P.shohin_cd) ")
            prms("shohin_cd") = shohin_cd
            ' The owner condition is appended after the subquery's closing parenthesis, so it
            ' filters the outer T070PdtMst rows.
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            ' dAccess is passed through, which lets a caller read with the same data access it is
            ' writing with.
            Return MasterQuery.FirstRow(dAccess, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 品名で商品を取得する
        ''' </summary>
        ''' <param name="shohin_nm">品名（前後の空白を除いて一致するもの）</param>
        ''' <returns>T070PdtMst の行（商品コード順）</returns>
        Public Shared Function GetShohinDataFromName(ByVal shohin_nm As String) As DataTable
            ' The match is exact, not a partial or LIKE match.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070PdtMst         ")
            sql.AppendLine(" WHERE shohin_nm = :shohin_nm ")
            ' If() turns Nothing into an empty string so that Trim cannot throw. Only the argument
            ' is trimmed, not the stored names, so "  Apple " is sent as "Apple".
            prms("shohin_nm") = If(shohin_nm, String.Empty).Trim()
            MasterQuery.AppendOwnerCondition(sql, prms, SystemContext.CommonPdt)
            ' ORDER BY is added after the owner condition so that it stays the last clause.
            ' Several products sharing one name come back in product-code order.
            sql.AppendLine(" ORDER BY shohin_cd ")
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 商品マスタの行を画面用の項目に写す
        ''' </summary>
        ''' <param name="dr">T070PdtMst の行</param>
        Public Shared Function GetPostRow(ByVal dr As DataRow) As ProductRow
            ' The 24 columns are read by name, so dr must carry every one of them, as the SELECT *
            ' lookups in this class do. The DataRow indexer throws ArgumentException for a missing
            ' column.
            Dim row As New ProductRow
            row.shohin_cd = DBHelper.GetString(dr("shohin_cd"))
            row.shohin_nm = DBHelper.GetString(dr("shohin_nm"))
            row.shohin_suryo = DBHelper.GetString(dr("shohin_suryo"))
            row.shohin_jyuryo = DBHelper.GetString(dr("shohin_jyuryo"))
            row.shohin_tanka = DBHelper.GetString(dr("shohin_tanka"))
            row.tax_rate_kbn = DBHelper.GetString(dr("tax_rate_kbn"))
            row.size_kbn = DBHelper.GetString(dr("size_kbn"))
            row.horei_sbt = DBHelper.GetString(dr("horei_sbt"))
            row.kakitome_security_sbt = DBHelper.GetString(dr("kakitome_security_sbt"))
            row.waremono_kbn = DBHelper.GetString(dr("waremono_kbn"))
            row.namamono_kbn = DBHelper.GetString(dr("namamono_kbn"))
            row.binrui_kbn = DBHelper.GetString(dr("binrui_kbn"))
            row.sakasama_ng_kbn = DBHelper.GetString(dr("sakasama_ng_kbn"))
            row.shitadumi_ng_kbn = DBHelper.GetString(dr("shitadumi_ng_kbn"))
            row.shohin_biko01 = DBHelper.GetString(dr("shohin_biko01"))
            row.shohin_biko02 = DBHelper.GetString(dr("shohin_biko02"))
            row.shohin_biko03 = DBHelper.GetString(dr("shohin_biko03"))
            row.shohin_biko04 = DBHelper.GetString(dr("shohin_biko04"))
            row.shohin_biko05 = DBHelper.GetString(dr("shohin_biko05"))
            row.shohin_biko06 = DBHelper.GetString(dr("shohin_biko06"))
            row.shohin_biko07 = DBHelper.GetString(dr("shohin_biko07"))
            row.shohin_biko08 = DBHelper.GetString(dr("shohin_biko08"))
            row.shohin_biko09 = DBHelper.GetString(dr("shohin_biko09"))
            row.shohin_biko10 = DBHelper.GetString(dr("shohin_biko10"))
            ' ProductRow is a structure, so the caller gets a copy, and editing it never touches
            ' dr.
            Return row
        End Function

    End Class
End Namespace
