Imports System.Text

Namespace Entity

    ''' <summary>
    ''' 送達日数クラス
    ''' </summary>
    ''' <remarks>
    ''' 差出と届け先の郵便番号の都道府県（郵便番号一覧の地方公共団体コードの先頭2桁）の組ごとに、差し出した日から
    ''' 届くまでの日数（DlvDayNum）・到着の時間帯（ArvTimBndNme）・備考（BikNme）を持つ。
    ''' </remarks>
    Public Class T021DeliveryDays

        ''' <summary>
        ''' 送達日数を求め、配達指定日があればその日に届けられるかを確かめる
        ''' </summary>
        ''' <param name="fromZipCd">差出の郵便番号</param>
        ''' <param name="toZipCd">届け先の郵便番号</param>
        ''' <param name="haisoYoteiDate">発送予定日（yyyyMMdd）</param>
        ''' <param name="AmPmKbn">発送の時間帯区分</param>
        ''' <param name="haitatsushiteiDate">配達指定日（yyyyMMdd・yyyy/MM/dd。空なら確かめない）</param>
        ''' <param name="haitatsushiteiZonKubun">配達指定時間帯</param>
        ''' <param name="PlayDate">プレー・搭乗日</param>
        ''' <param name="PlayTime">プレー・搭乗時刻</param>
        ''' <param name="horeiSyubetsu">保冷種別</param>
        ''' <param name="LeisureKubun">レジャー区分</param>
        ''' <param name="kukoriyo_kbn">空港利用区分</param>
        ''' <param name="haitatsushitei_sbt">配達指定種別</param>
        ''' <param name="yubin_sbt">郵便種別</param>
        ''' <param name="kakitome_security_sbt">書留・セキュリティ種別</param>
        ''' <param name="days">送達日数</param>
        ''' <param name="jikantai">到着の時間帯</param>
        ''' <param name="biko">備考</param>
        ''' <param name="errors">"0"：配達指定日に間に合う、"1"：プレー・搭乗日に間に合う（指定が無い・郵便番号が無いときも True）</param>
        ''' <returns>送達日数が分かり、配達指定日とプレー・搭乗日に間に合えば True</returns>
        Public Shared Function GetDeliveryDays(ByVal fromZipCd As String, ByVal toZipCd As String, ByVal haisoYoteiDate As String, _
                                               ByVal AmPmKbn As String, ByVal haitatsushiteiDate As String, _
                                               ByVal haitatsushiteiZonKubun As String, ByVal PlayDate As String, ByVal PlayTime As String, _
                                               ByVal horeiSyubetsu As String, ByVal LeisureKubun As String, ByVal kukoriyo_kbn As String, _
                                               ByVal haitatsushitei_sbt As String, ByVal yubin_sbt As String, _
                                               ByVal kakitome_security_sbt As String, ByRef days As Integer, ByRef jikantai As String, _
                                               ByRef biko As String, ByRef errors As Hashtable) As Boolean
            ' A code comes back empty when the zip has no row in the postal list.
            Dim fromPfcCod As String = GetPfcCod(fromZipCd)
            Dim toPfcCod As String = GetPfcCod(toZipCd)
            ' Both flags start True, so an early False return still reports both dates as in time;
            ' days, jikantai and biko stay unchanged in that case.
            errors("0") = True
            errors("1") = True
            If fromPfcCod = String.Empty OrElse toPfcCod = String.Empty Then
                Return False
            End If

            Dim sql As New StringBuilder
            Dim prms As New Dictionary(Of String, String)
            sql.AppendLine(" SELECT *                ")
            sql.AppendLine(" FROM T021DeliveryDays   ")
            sql.AppendLine(" WHERE FromPfcCod = :FromPfcCod ")
            sql.AppendLine(" AND ToPfcCod = :ToPfcCod ")
            prms("FromPfcCod") = fromPfcCod
            prms("ToPfcCod") = toPfcCod
            ' Only the first matching row is used.
            Dim row As DataRow = MasterQuery.FirstRow(Nothing, sql.ToString, prms)
            If row Is Nothing Then
                Return False
            End If
            days = Byd.Connection.DBHelper.GetInt(row("DlvDayNum"))
            jikantai = Byd.Connection.DBHelper.GetString(row("ArvTimBndNme"))
            biko = Byd.Connection.DBHelper.GetString(row("BikNme"))

            ' 配達指定日・プレー・搭乗日は、発送予定日に送達日数を足した日より前にはできない
            Dim shiteiDate As Date
            Dim playYmd As Date
            Dim yoteiDate As Date
            ' If the planned ship date does not parse, no date check runs and the result is True
            ' once the days row is found.
            If ParseYmd(haisoYoteiDate, yoteiDate) Then
                ' With shipping day D and 2 days, D+1 sets "0" False and D+2 passes; an empty or
                ' unparseable date counts as in time.
                errors("0") = Not (ParseYmd(haitatsushiteiDate, shiteiDate) AndAlso shiteiDate < yoteiDate.AddDays(days))
                ' Same test for the play or boarding date, which is compared as a date only and
                ' ignores PlayTime.
                errors("1") = Not (ParseYmd(PlayDate, playYmd) AndAlso playYmd < yoteiDate.AddDays(days))
            End If
            ' True only when both flags are still True.
            Return CBool(errors("0")) AndAlso CBool(errors("1"))
        End Function

        ''' <summary>
        ''' 郵便番号の都道府県コード（無いときは空文字）
        ''' </summary>
        Private Shared Function GetPfcCod(ByVal zipCd As String) As String
            ' Nothing becomes empty, and hyphens and underscores are removed: "123-4567" and
            ' "123_4567" both look up "1234567".
            Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode(If(zipCd, String.Empty).Replace("-", String.Empty).Replace("_", String.Empty).Trim())
            If dt.Rows.Count = 0 Then
                Return String.Empty
            End If
            ' Takes the first two characters of the first row's LclPbcBdyCod; that code must have
            ' at least two characters or Substring throws.
            Return Byd.Connection.DBHelper.GetString(dt.Rows(0)("LclPbcBdyCod")).Substring(0, 2)
        End Function

        Private Shared Function ParseYmd(ByVal value As String, ByRef result As Date) As Boolean
            ' Removing "/" lets "yyyy/MM/dd" and "yyyyMMdd" both parse with the invariant culture;
            ' any other form returns False.
            Dim text As String = If(value, String.Empty).Replace("/", String.Empty).Trim()
            Return Date.TryParseExact(text, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, result)
        End Function

    End Class
End Namespace
