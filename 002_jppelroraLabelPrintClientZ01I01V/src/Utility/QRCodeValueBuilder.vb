' Builds the text payloads for two kinds of QR code. The customer payloads read a product code
' from the caller's dictionary, fetch rows through T070MemberFarPdtDic.SelectQRCodeValue, and join
' "key:value" entries with ";"; the full variant adds postal, address and date entries plus a
' trailing ":". The acceptance payload comes from the dictionary alone as a comma-separated record
' starting with "YPH:01". That record turns the delivery date into yyyyMMdd, maps the time-slot
' code, packs nine flag bits into hex and blanks zero amounts. On the acceptance path
' GetDictionaryValue turns missing keys into empty strings.
Option Strict On
Option Explicit On

Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Utility
''' <summary>
''' Holds only shared members and a private constructor, so the class is never instantiated.
''' </summary>
Public Class QRCodeValueBuilder

#Region "Constant"
    ' 顧客パラメータ
    ' 顧客種類番号 (本パラメータ値を固定で「01」と指定する)
    Public Const KOKYAKU_PROPERTY_HEADER As String = "CCH"
    ' 顧客コード (16 字固定)
    Public Const KOKYAKU_PROPERTY_CODE As String = "CID"
    ' 顧客名 (漢字、カナ50字以内) (ニックネーム)
    Public Const KOKYAKU_PROPERTY_CUST_NAME As String = "CN1"
    ' 窓口    (ビジネスパートナ名) 
    Public Const KOKYAKU_PROPERTY_BP_NAME As String = "CN2"
    ' 郵便番号
    Public Const KOKYAKU_PROPERTY_ZIP As String = "CPN"
    ' 住所  (漢字、カナ50文字以内)(ビジネスパートナ住所)
    Public Const KOKYAKU_PROPERTY_ADDRESS As String = "CAR"
    ' 入力日  (YYYYMMDD形式)
    Public Const KOKYAKU_PROPERTY_DATE As String = "CPD"

    ' 顧客値区切り
    Public Const KOKYAKU_VALUE_SEPARATOR As String = ";"
    ' 顧客終端
    Public Const KOKYAKU_TERMINATOR As String = ":"

    ' QR コードフォーマット
    Public Const HEADER_VALUE As String = "YPH:"
    ' QR コードバージョン番号
    Public Const VERSION_STR As String = "01"
    ' QR コード値区切り
    Public Const VALUE_SEPARATOR As String = ","
    ' QR コード終端記号
    Public Const TERMINATION_VALUE As String = ";"

    ' 配達時間指定
    ' 指定なし
    Private Const YP_TIMEZONE_NO_SELECT As String = "00"
    ' 午前中
    Private Const YP_TIMEZONE_AM As String = "60"
    ' 12時～14時
    Private Const YP_TIMEZONE_12_14 As String = "62"
    ' 14時～16時
    Private Const YP_TIMEZONE_14_16 As String = "63"
    ' 16時～18時
    Private Const YP_TIMEZONE_16_18 As String = "64"
    ' 18時～20時
    Private Const YP_TIMEZONE_18_20 As String = "65"
    ' 20時～21時
    Private Const YP_TIMEZONE_20_21 As String = "66"
#End Region

#Region "Constructor"
    ''' <summary>
    ''' 隠蔽する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
    End Sub
#End Region

#Region "Method"
    ''' <summary>
    ''' 顧客QRコードの項目値を生成する
    ''' </summary>
    ''' <param name="values">項目値</param>
    ''' <returns>顧客QRコードの項目値</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateKokyakuQRValue(ByVal values As Dictionary(Of String, Object)) As String
        Dim result As String = String.Empty

        ' The dictionary indexer is used directly, so a missing label_print_shohin_cd key throws
        ' KeyNotFoundException rather than yielding an empty string as GetDictionaryValue would.
        Dim shohinCd As String = values("label_print_shohin_cd").ToString()

        ' DB検索
        Dim dt As DataTable = T070MemberFarPdtDic.SelectQRCodeValue(shohinCd)

        ' With no matching row the method returns String.Empty; with several rows only the first
        ' is read.
        If dt.Rows.Count > 0 Then
            Dim sb As New System.Text.StringBuilder()

            Dim value As String = String.Empty

            Dim kokyakuValues As New List(Of String)

            ' 顧客QR種類
            kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_HEADER, VERSION_STR))

            ' 顧客コード
            value = String.Empty
            ' The customer code is the plain concatenation of four columns with no separator,
            ' padding, trimming or length check; the & operator treats a Nothing operand as an
            ' empty string.
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "ent_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "bes_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "dep001_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "dep002_cod")
            kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_CODE, value))

            ' Name entries are trimmed and skipped when blank, so a row without a name yields no
            ' empty "CN1:" entry, whereas the CCH and CID entries are always added.
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "EntNme")
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_CUST_NAME, value.Trim()))
            End If

            ' ビジネスパートナ名
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "BEsNme")
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_BP_NAME, value.Trim()))
            End If

            ' Example: code "ABCD", name "X" and a blank partner name give
            ' "CCH:01;CID:ABCD;CN1:X", with no terminator, unlike CreateKokyakuQRFullValue.
            result = String.Join(KOKYAKU_VALUE_SEPARATOR, kokyakuValues.ToArray)
        End If

        Return result
    End Function

    ''' <summary>
    ''' 顧客QRコードの項目値を生成する
    ''' </summary>
    ''' <param name="values">項目値</param>
    ''' <returns>顧客QRコードの項目値</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateKokyakuQRFullValue(ByVal values As Dictionary(Of String, Object)) As String
        Dim result As String = String.Empty

        Dim shohinCd As String = values("label_print_shohin_cd").ToString()

        ' DB検索
        Dim dt As DataTable = T070MemberFarPdtDic.SelectQRCodeValue(shohinCd)

        ' The steps up to the partner name match CreateKokyakuQRValue exactly; only the entries
        ' after it and the terminator differ.
        If dt.Rows.Count > 0 Then
            Dim sb As New System.Text.StringBuilder()

            Dim value As String = String.Empty

            Dim kokyakuValues As New List(Of String)

            ' 顧客QR種類
            kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_HEADER, VERSION_STR))

            ' 顧客コード
            value = String.Empty
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "ent_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "bes_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "dep001_cod")
            value = value & SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "dep002_cod")
            kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_CODE, value))

            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "EntNme")
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_CUST_NAME, value.Trim()))
            End If

            ' ビジネスパートナ名
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "BEsNme")
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_BP_NAME, value.Trim()))
            End If

            ' 郵便番号
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "BEsPslNum")
            ' Each of the three extra entries follows the same trim-and-skip-if-blank rule, so
            ' their relative order is fixed but any of them may be absent.
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_ZIP, value.Trim()))
            End If

            ' 住所
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "BEsAdrString")
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_ADDRESS, value.Trim()))
            End If

            ' 入力日
            value = SqlHelperExtension.GetValue(Of String)(dt.Rows(0), "CrdFstIssYmd")
            ' The date column is passed through as stored apart from trimming; no conversion to
            ' YYYYMMDD happens here.
            If Not Core.IsNullOrWhiteSpace(value) Then
                kokyakuValues.Add(String.Format("{0}:{1}", KOKYAKU_PROPERTY_DATE, value.Trim()))
            End If

            result = String.Join(KOKYAKU_VALUE_SEPARATOR, kokyakuValues.ToArray)
            ' The ":" terminator is appended after the join, so the same row as in the short
            ' example yields "CCH:01;CID:ABCD;CN1:X:" when postal code, address and date are
            ' blank.
            result = result & KOKYAKU_TERMINATOR
        End If

        Return result
    End Function

    ''' <summary>
    ''' 引受QRコードの項目値を生成する
    ''' </summary>
    ''' <param name="values">項目値</param>
    ''' <returns>引受QRコードの項目値</returns>
    ''' <remarks></remarks>
    Public Shared Function CreateHikiukeQRValue(ByVal values As Dictionary(Of String, Object)) As String
        ' Fields are appended in a fixed order with one separator between each, so a missing value
        ' still leaves its empty slot. For example, only tracking number "T1", zip "123-4567" and
        ' time code "00" give "YPH:01,T1,1234567,,00,140,,;".
        Dim sb As StringBuilder = New StringBuilder()
        ' ヘッダ
        sb.Append(HEADER_VALUE)
        ' バージョン
        sb.Append(VERSION_STR)
        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' YP追跡番号
        sb.Append(GetDictionaryValue(values, "tsuiseki_no"))
        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' 配達先依頼主郵便番号
        sb.Append(GetDictionaryValue(values, "kokyaku_zip").Replace("-", String.Empty).Trim())
        ' 値区切り
        sb.Append(VALUE_SEPARATOR)
        ' 配達指定日をYYYYMMDDに加工
        If Not (GetDictionaryValue(values, "haitatsushitei_ymd") Is Nothing) AndAlso (GetDictionaryValue(values, "haitatsushitei_ymd") <> String.Empty) Then
            ' CDate parses with the current culture and throws InvalidCastException on text it
            ' cannot read; when it succeeds the field is always eight digits.
            sb.Append(CDate(GetDictionaryValue(values, "haitatsushitei_ymd")).ToString("yyyyMMdd"))
        Else
            sb.Append(String.Empty)
        End If
        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' 時間帯
        sb.Append(ConvertYupuriTimeZone2QRCodeTimeZone(CStr(GetDictionaryValue(values, "haitatsushitei_zon_kbn"))).Trim())
        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' 将来特殊扱いコード
        sb.Append(BuildSpecialHandlingCode(values).Trim())

        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' Only the exact string "0" is blanked; "00", "0.0" or any other amount passes through
        ' unchanged, so "1500" stays "1500", and a missing key is already empty. IIf evaluates
        ' both branches, which here is only a second lookup.
        sb.Append(IIf(GetDictionaryValue(values, "daibiki_shinadai_kingaku") = "0", "", GetDictionaryValue(values, "daibiki_shinadai_kingaku")))

        ' 値区切り
        sb.Append(VALUE_SEPARATOR)

        ' The same zero-to-empty rule applies to the consumption tax amount.
        sb.Append(IIf(GetDictionaryValue(values, "daibiki_shinashohizei_kingaku") = "0", "", GetDictionaryValue(values, "daibiki_shinashohizei_kingaku")))

        ' 終端記号
        sb.Append(TERMINATION_VALUE)

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' 指定区分を変換する
    ''' </summary>
    ''' <param name="code">指定区分</param>
    ''' <returns>指定区分</returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertYupuriTimeZone2QRCodeTimeZone(code As String) As String
        Dim result As String = String.Empty

        ' Maps time-slot codes 60 and 62 through 66 onto 51 through 56 in order and keeps 00 as
        ' 00. Anything else returns "", including 61 and the empty string from a missing key; for
        ' example, "63" becomes "53".
        Select Case code
            Case YP_TIMEZONE_NO_SELECT
                result = YP_TIMEZONE_NO_SELECT
            Case YP_TIMEZONE_AM
                result = "51"
            Case YP_TIMEZONE_12_14
                result = "52"
            Case YP_TIMEZONE_14_16
                result = "53"
            Case YP_TIMEZONE_16_18
                result = "54"
            Case YP_TIMEZONE_18_20
                result = "55"
            Case YP_TIMEZONE_20_21
                result = "56"
            Case Else
                result = ""
        End Select

        Return result
    End Function

    ''' <summary>
    ''' 将来特殊扱いコードを生成する
    ''' </summary>
    ''' <returns>特殊扱いコード</returns>
    ''' <remarks></remarks>
    Private Shared Function BuildSpecialHandlingCode(values As Dictionary(Of String, Object)) As String
        ' 将来特殊扱いコード
        ' 全て00000000000固定
        Dim result As String = String.Empty.PadRight(11, "0"c)
        ' データ中継可能BCD  	1
        result = result & "1"
        ' ２５Kg以上の大型品BCD 	1=>1,0=>0
        result = result & IIf(GetDictionaryValue(values, "over_25kg_kbn").Equals("1"), "1", "0").ToString()
        ' 代引売上まとめ送り禁止BCD	1=>0,0=>1
        result = result & IIf(GetDictionaryValue(values, "daibiki_matome_kbn").Equals("1"), "0", "1").ToString()
        ' 将来総量制限BCD     0
        result = result & "0"
        ' 将来単価制限BCD     0
        result = result & "0"
        ' 書留セキュリティBCD  書留秘の時を１
        result = result & IIf(GetDictionaryValue(values, "kakitome_security_sbt").Equals("2"), "1", "0").ToString()
        ' 代引き優先BCD 	    1=>1,other=>0
        result = result & IIf(GetDictionaryValue(values, "daibiki_sbt").Equals("1"), "1", "0").ToString()
        ' 報酬１	書留秘=>1
        result = result & IIf(GetDictionaryValue(values, "horei_sbt").Equals("2"), "1", "0").ToString()
        ' 報酬２（高額商品券）1=>1
        result = result & IIf(GetDictionaryValue(values, "horei_sbt").Equals("1"), "1", "0").ToString()

        ' result holds 11 zeros plus nine flag characters, with the fixed "1" at bit 8, so the
        ' parsed value lies between 0x100 and 0x1FF and the output is always three uppercase hex
        ' digits. With no flag keys present, only the fixed bit and the inverted bulk-shipping bit
        ' are set, giving "101000000", 320, "140". Over-25kg "1", bulk "1", registered-security
        ' "2", COD "1" and horei "2" give "110001110", 398, "18E".
        Return Convert.ToInt64(result, 2).ToString("X")
    End Function

    ''' <summary>
    ''' Serves only the acceptance path: it returns the value's ToString() when the key exists and
    ''' String.Empty otherwise, so absent keys become empty fields or default flag bits rather than
    ''' exceptions.
    ''' </summary>
    Private Shared Function GetDictionaryValue(Of K, V)(dic As Dictionary(Of K, V), key As K) As String
        If dic.ContainsKey(key) Then
            Return dic(key).ToString()
        End If

        Return String.Empty
    End Function
#End Region

End Class
End Namespace
