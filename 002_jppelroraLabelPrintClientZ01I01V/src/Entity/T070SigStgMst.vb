Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 設定マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' システムコード（SYS_CODE_ID）ごとのコード（CODE_NO）と定数（CONSTANT01～05）。
    ''' 主なシステムコード：12 画面の入力種別、56 金額の上限、57 留置期間、58 保存時の確認、59 発送予定日の範囲、
    ''' 60 印紙税（課税金額 CONSTANT02～CONSTANT03 円に CONSTANT01 円）、
    ''' 61 送金手数料（送金区分 CONSTANT04 の送金金額 CONSTANT02～CONSTANT03 円に CONSTANT01 円）、
    ''' 65 厚さ区分、68 ゆうメールまとめの送り状番号。
    ''' </remarks>
    Public Class T070SigStgMst

        ''' <summary>
        ''' This system code holds the stamp duty bands that GetShinainshizei_kingaku scans.
        ''' </summary>
        Private Const SYS_CODE_INSHIZEI As String = "60"
        ''' <summary>
        ''' This system code holds the remittance fee bands, and in these rows CONSTANT04 carries
        ''' the remittance category.
        ''' </summary>
        Private Const SYS_CODE_SOKIN_AMN As String = "61"

        ''' <summary>
        ''' システムコードとコードで1件取得する
        ''' </summary>
        ''' <param name="sys_code_id">システムコード</param>
        ''' <param name="code_no">コード</param>
        ''' <returns>T070SigStgMst の行。無いときは Nothing</returns>
        Public Shared Function FindByPrimaryKey(ByVal sys_code_id As String, ByVal code_no As String) As DataRow
            ' Both keys must match exactly. The rows are not filtered by member, PC or user.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070SigStgMst      ")
            sql.AppendLine(" WHERE SYS_CODE_ID = :sys_code_id ")
            sql.AppendLine(" AND CODE_NO = :code_no  ")
            prms("sys_code_id") = sys_code_id
            prms("code_no") = code_no
            Return MasterQuery.FirstRow(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' システムコードのコード一覧を表示順（SORT_NO、同じならコード順）に取得する
        ''' </summary>
        ''' <param name="sys_code_id">システムコード</param>
        ''' <returns>T070SigStgMst の行（CODE_NO、CODE_NM、CONSTANT01 ...）</returns>
        Public Shared Function GetCodeList(ByVal sys_code_id As String) As DataTable
            ' SORT_NO then CODE_NO sets the display order. FindByAmount also relies on this order
            ' to settle overlapping ranges.
            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T070SigStgMst      ")
            sql.AppendLine(" WHERE SYS_CODE_ID = :sys_code_id ")
            sql.AppendLine(" ORDER BY SORT_NO, CODE_NO ")
            prms("sys_code_id") = sys_code_id
            Return MasterQuery.Fill(Nothing, sql.ToString, prms)
        End Function

        ''' <summary>
        ''' 課税金額に掛かる印紙税の行を取得する
        ''' </summary>
        ''' <param name="kingaku">課税金額（代引金額から消費税を除いた額）</param>
        ''' <returns>金額の範囲に入る行（CONSTANT01 が印紙税額）。無いときは Nothing</returns>
        Public Shared Function GetShinainshizei_kingaku(ByVal kingaku As Decimal) As DataRow
            ' Nothing for the category turns off FindByAmount's CONSTANT04 check, so every stamp
            ' duty band is considered.
            Return FindByAmount(SYS_CODE_INSHIZEI, kingaku, Nothing)
        End Function

        ''' <summary>
        ''' 送金金額に掛かる送金手数料の行を取得する
        ''' </summary>
        ''' <param name="kingaku">送金金額</param>
        ''' <param name="sokin_kbn">送金区分（"0":ゆうちょ銀行、"1":ゆうちょ銀行以外）</param>
        ''' <returns>送金区分の、金額の範囲に入る行（CONSTANT01 が手数料）。無いときは Nothing</returns>
        Public Shared Function GetShinasokin_amn(ByVal kingaku As Decimal, ByVal sokin_kbn As String) As DataRow
            ' sokin_kbn is passed through, so only bands for that remittance category can match.
            Return FindByAmount(SYS_CODE_SOKIN_AMN, kingaku, sokin_kbn)
        End Function

        ''' <summary>
        ''' 金額が CONSTANT02～CONSTANT03 に入る行（sokin_kbn があれば CONSTANT04 も一致する行）
        ''' </summary>
        Private Shared Function FindByAmount(ByVal sys_code_id As String, ByVal kingaku As Decimal, ByVal sokin_kbn As String) As DataRow
            ' The whole code list is read on every call and scanned in SORT_NO, CODE_NO order. The
            ' first row whose range holds kingaku wins, even if later rows also cover it.
            For Each row As DataRow In GetCodeList(sys_code_id).Rows
                ' Both sides are trimmed, so " 0" equals "0". An empty sokin_kbn is not Nothing,
                ' so it still filters and matches only rows whose CONSTANT04 is blank.
                If sokin_kbn IsNot Nothing AndAlso Byd.Connection.DBHelper.GetString(row("CONSTANT04")).Trim() <> sokin_kbn.Trim() Then
                    Continue For
                End If
                ' Both bounds are inclusive. For example, with bands 0 to 49999 and 50000 to
                ' 99999, 50000 falls in the second band, while 49999.5 falls in neither and the
                ' scan goes on.
                If Byd.Connection.DBHelper.GetDecimal(row("CONSTANT02")) <= kingaku AndAlso kingaku <= Byd.Connection.DBHelper.GetDecimal(row("CONSTANT03")) Then
                    Return row
                End If
            Next
            ' Nothing means no band covers the amount, or no band exists for the category. The
            ' caller decides what that means.
            Return Nothing
        End Function

    End Class
End Namespace
