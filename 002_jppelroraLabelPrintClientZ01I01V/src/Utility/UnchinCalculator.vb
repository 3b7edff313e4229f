Imports System.Text
Imports Byd.Connection

Namespace Utility
    ''' <summary>
    ''' 運賃計算
    ''' </summary>
    ''' <remarks>
    ''' 料金は運賃テーブル（db/schema/40_freight.sql）から読む。金額は1個あたり・税込。
    ''' ゆうパック：差出地と届け先の都道府県（JIS コードの先頭2桁）の地帯から運賃帯を決め、
    ''' 運賃帯とサイズで基本運賃を引く。割引・割増・代金引換料を足し引きして領収金額とする。
    ''' 郵便：郵便種別・規格外・厚さ・重量で基本料金を引き、書留・速達・代金引換料を加える。
    ''' 必要な料金が表にないときは計算できない（Result = False、金額はすべて0）。
    ''' </remarks>
    Public Class UnchinCalculator

        ''' <summary>
        ''' 運賃を計算する
        ''' </summary>
        ''' <param name="param">YuPackUnchinParameter または YubinUnchinParameter</param>
        ''' <returns>YuPackUnchinResult または YubinUnchinResult</returns>
        Public Shared Function CalculateUnchin(ByVal param As IUnchinParameter) As IUnchinResult
            ' Dispatch is by runtime type, and anything that is not a YuPackUnchinParameter takes
            ' the postal path. Any other type makes CType throw InvalidCastException.
            If TypeOf param Is YuPackUnchinParameter Then
                Return CalculateYuPackUnchin(CType(param, YuPackUnchinParameter))
            End If
            Return CalculateYubinUnchin(CType(param, YubinUnchinParameter))
        End Function

        ''' <summary>
        ''' 運賃を計算できないときの結果を返す
        ''' </summary>
        ''' <param name="param">YuPackUnchinParameter または YubinUnchinParameter</param>
        ''' <returns>パラメータに対応する結果の型で、Result = False、金額はすべて0</returns>
        Public Shared Function CalculateUnchinNG(ByVal param As IUnchinParameter) As IUnchinResult
            ' Uses the same type test as CalculateUnchin, so the failure result matches the type
            ' the caller would get on success.
            If TypeOf param Is YuPackUnchinParameter Then
                Return New YuPackUnchinResult
            End If
            Return New YubinUnchinResult
        End Function

        ''' <summary>
        ''' ゆうパックの運賃を計算する
        ''' </summary>
        Public Shared Function CalculateYuPackUnchin(ByVal param As YuPackUnchinParameter) As YuPackUnchinResult
            ' Every early Return hands back this object untouched, so any failure reports Result
            ' False with zero amounts.
            Dim result As New YuPackUnchinResult
            Dim size As Integer
            ' size_kbn must read as an integer after trimming. Nothing is treated as empty and
            ' fails here.
            If Not Integer.TryParse(If(param.size_kbn, String.Empty).Trim(), size) Then
                Return result
            End If

            ' 差出地と届け先の都道府県から運賃帯を決め、サイズの帯の基本運賃を引く
            Dim todokeKen As String = Strings.Left(If(param.todoke_jis_cd, String.Empty).Trim(), 2)
            ' The first two characters of each JIS code give the prefecture. The query returns
            ' bands with size_kbn at or above the size, smallest first. So size 70 against bands
            ' 60, 80 and 100 selects the 80 row.
            Dim rate As DataTable = SelectYuPackRate(Strings.Left(If(param.sashidashi_ken_jis, String.Empty).Trim(), 2), todokeKen, size)
            ' No rate for the sender code: look it up as an office code pair instead, and retry
            ' with that office's prefecture code.
            If rate.Rows.Count = 0 Then
                ' 支店連携（R-PS 連携画面）では差出人県地域・市区町村に郵便局の店所コードが入る：その局の都道府県で引く
                Dim office As DataTable = New Entity.T021Office().GetT021OfficeData(param.sashidashi_ken_jis, param.sashidashi_shiku_jis)
                If office.Rows.Count > 0 Then
                    rate = SelectYuPackRate(office.Rows(0)("AllPfcCod").ToString().Trim(), todokeKen, size)
                End If
            End If
            If rate.Rows.Count = 0 Then
                Return result
            End If
            ' Only the first row, the smallest band that fits, is used.
            Dim kihon As Integer = CInt(rate.Rows(0)("unchin_amn"))

            ' 往復：復路も同じ区間の運賃
            Dim fukuro As Integer = 0
            ' A round trip charges the return leg at the same base rate.
            If param.oufuku_sbt = "1" Then
                fukuro = kihon
            End If

            ' Boolean And does not short-circuit, so every applicable fee is still looked up after
            ' one is missing. Any single missing fee still fails the whole calculation.
            Dim found As Boolean = True
            ' Discounts all add into this one total. With kihon 1000, fee_amn 0 and fee_pct 10,
            ' AddFee adds 100.
            Dim waribiki As Integer = 0
            If param.sashidashi_kbn = "1" Then
                found = found And AddFee("YPK_MOCHIKOMI", 0, kihon, waribiki)
            End If
            If param.yupack_doitsuwari_kbn = "1" Then
                found = found And AddFee("YPK_DOITSU", 0, kihon, waribiki)
            End If
            If param.yupack_fukusuwari_kbn = "1" Then
                found = found And AddFee("YPK_FUKUSU", 0, kihon, waribiki)
            End If
            ' The round-trip discount is taken from the return-leg amount and applies only when
            ' there is a return leg.
            If param.yupack_oufukuwari_kbn = "1" AndAlso fukuro > 0 Then
                found = found And AddFee("YPK_OUFUKU", 0, fukuro, waribiki)
            End If

            Dim horei As Integer = 0
            If param.horei_sbt = "1" OrElse param.horei_sbt = "2" Then
                ' The fee code becomes YPK_HOREI_1 or YPK_HOREI_2, with the band chosen by parcel
                ' size.
                found = found And AddFee("YPK_HOREI_" & param.horei_sbt, size, kihon, horei)
            End If
            ' The surcharge total starts from the horei fee, so horei is counted in Warimashi_amn
            ' and also reported on its own.
            Dim warimashi As Integer = horei
            If param.kakitome_security_sbt = "2" Then
                found = found And AddFee("YPK_SECURITY", 0, kihon, warimashi)
            End If
            If param.over_25kg_kbn = "2" Then
                found = found And AddFee("YPK_JYURYO", 0, kihon, warimashi)
            End If

            Dim daibiki As Integer = 0
            If param.daibiki_sbt = "1" OrElse param.tudodai_sbt = "1" Then
                ' The COD fee band is chosen by the product price, and its percentage applies to
                ' the base fare.
                found = found And AddFee("DAIBIKI", param.daibiki_shinadai_kingaku, kihon, daibiki)
            End If

            ' The tax rate is the fee_pct of the TAX row. If that row is missing, the result is
            ' not computed.
            Dim tax As DataRow = SelectFee("TAX", 0)
            If Not found OrElse tax Is Nothing Then
                Return result
            End If

            ' Example: kihon 1000, fukuro 1000, waribiki 100, warimashi 0 and daibiki 300 give
            ' 2200.
            Dim ryosyu As Integer = kihon + fukuro - waribiki + warimashi + daibiki
            result.Kihonryokin_amn = kihon
            result.Unchin_amn = kihon
            result.fukurounchin_amn = fukuro
            result.Waribiki_amn = waribiki
            result.horei_amn = horei
            result.Warimashi_amn = warimashi
            result.Daibiki_hikikae_amn = daibiki
            result.Ryosyu_amn = ryosyu
            ' 税込金額に含まれる消費税額
            Dim taxRate As Decimal = CDec(tax("fee_pct"))
            ' The tax is extracted from a tax-inclusive total: floor(2200 × 10 / 110) = 200.
            result.unchinshohizei_amn = CInt(Math.Floor(ryosyu * taxRate / (100D + taxRate)))
            result.Result = True
            Return result
        End Function

        ''' <summary>
        ''' 郵便の料金を計算する
        ''' </summary>
        Private Shared Function CalculateYubinUnchin(ByVal param As YubinUnchinParameter) As YubinUnchinResult
            Dim result As New YubinUnchinResult
            Dim yubinSbt As String = If(param.yubin_sbt, String.Empty).Trim()
            Dim jyuryo As Integer = param.shohin_jyuryo_amn
            ' 重量0は重量超過などで計算できない（ゆうパケットは厚さで決まる）
            If jyuryo <= 0 AndAlso yubinSbt <> "9" Then
                Return result
            End If

            ' 規格外は定形外（3,8）だけ、厚さはゆうパケット（9）だけ
            Dim kikakugai As String = "0"
            ' Irregular size applies only to types 3 and 8. Every other type searches with "0".
            If (yubinSbt = "3" OrElse yubinSbt = "8") AndAlso param.teikeigaikikakugai_flg = "1" Then
                kikakugai = "1"
            End If
            Dim atsusa As String = "0"
            ' Thickness is a search key only for type 9, and other types search with "0".
            If yubinSbt = "9" Then
                atsusa = If(param.atsusa_sbt, String.Empty).Trim()
            End If

            ' Returns the weight bands at or above the weight, lightest first, so row 0 is the
            ' smallest band that fits.
            Dim rate As DataTable = SelectYubinRate(yubinSbt, kikakugai, atsusa, jyuryo)
            If rate.Rows.Count = 0 Then
                Return result
            End If
            Dim kihon As Integer = CInt(rate.Rows(0)("kihonryokin_amn"))

            Dim found As Boolean = True
            Dim kakitome As Integer = 0
            ' Registered types 1 to 3 use codes YBN_KAKITOME_1 to _3, with the band chosen by the
            ' declared damage amount.
            Select Case param.kakitome_security_sbt
                Case "1", "2", "3"
                    found = found And AddFee("YBN_KAKITOME_" & param.kakitome_security_sbt, param.songaiyosyo_amn, kihon, kakitome)
            End Select
            Dim sokutatsu As Integer = 0
            If param.haitatsushitei_sbt = "1" Then
                ' The express fee band is chosen by weight.
                found = found And AddFee("YBN_SOKUTATSU", jyuryo, kihon, sokutatsu)
            End If
            Dim daibiki As Integer = 0
            If param.daibiki_sbt = "1" Then
                found = found And AddFee("DAIBIKI", param.daibiki_shinadai_kingaku, kihon, daibiki)
            End If
            If Not found Then
                Return result
            End If

            result.kihonryokin_amn = kihon
            result.unchin_amn = kihon
            result.sokutatsushitei_amn = sokutatsu
            ' On this path the surcharge consists only of the express fee.
            result.warimashi_amn = sokutatsu
            result.kakitome_amn = kakitome
            result.daibiki_hikikae_amn = daibiki
            ' Example: kihon 140, sokutatsu 300, kakitome 0 and daibiki 0 give 440.
            result.ryosyu_amn = kihon + sokutatsu + kakitome + daibiki
            ' Reports the upper weight limit of the band that was used, not the weight that was
            ' entered.
            result.sikichi_jyuryo_amn = CInt(rate.Rows(0)("jyuryo_max"))
            result.Result = True
            Return result
        End Function

        ''' <summary>
        ''' 料金を加える
        ''' </summary>
        ''' <param name="feeCd">料金コード</param>
        ''' <param name="value">帯を決める値（サイズ・重量・金額）</param>
        ''' <param name="baseAmn">率をかける運賃</param>
        ''' <param name="total">加える先</param>
        ''' <returns>料金が表にあればTrue</returns>
        Private Shared Function AddFee(ByVal feeCd As String, ByVal value As Integer, ByVal baseAmn As Integer, ByRef total As Integer) As Boolean
            ' total is ByRef so that successive calls add into the same running sum. When the fee
            ' is missing, total is left unchanged.
            Dim fee As DataRow = SelectFee(feeCd, value)
            If fee Is Nothing Then
                Return False
            End If
            ' Adds the fixed amount plus the percentage of baseAmn, rounded down. With baseAmn
            ' 1050, fee_amn 0 and fee_pct 10, it adds 105.
            total += CInt(fee("fee_amn")) + CInt(Math.Floor(baseAmn * CDec(fee("fee_pct")) / 100D))
            Return True
        End Function

        ''' <summary>
        ''' ゆうパックの基本運賃（サイズの小さい帯から順）を取得する
        ''' </summary>
        Private Shared Function SelectYuPackRate(ByVal motoPfcCd As String, ByVal sakiPfcCd As String, ByVal size As Integer) As DataTable
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT R.size_kbn, R.unchin_amn")
            ' The zone row matches the two regions in either order, so the zone table needs only
            ' one ordering of each region pair.
            sql.AppendLine(" FROM T070FrtPfcAra MOTO, T070FrtPfcAra SAKI, T070FrtAraZon Z, T070FrtYpkRat R")
            sql.AppendLine(" WHERE MOTO.pfc_cd = :moto_pfc_cd")
            sql.AppendLine(" AND SAKI.pfc_cd = :saki_pfc_cd")
            sql.AppendLine(" AND ((Z.ara_cd_1 = MOTO.ara_cd AND Z.ara_cd_2 = SAKI.ara_cd)")
            sql.AppendLine("   OR (Z.ara_cd_1 = SAKI.ara_cd AND Z.ara_cd_2 = MOTO.ara_cd))")
            sql.AppendLine(" AND R.zon_cd = Z.zon_cd")
            sql.AppendLine(" AND R.size_kbn >= :size_kbn")
            sql.AppendLine(" ORDER BY R.size_kbn")
            Dim dt As New DataTable
            Using query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                query.SetString("moto_pfc_cd", motoPfcCd)
                query.SetString("saki_pfc_cd", sakiPfcCd)
                query.SetInt("size_kbn", size)
                query.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' 郵便の基本料金（重量の軽い帯から順）を取得する
        ''' </summary>
        Private Shared Function SelectYubinRate(ByVal yubinSbt As String, ByVal kikakugaiFlg As String, ByVal atsusaSbt As String, ByVal jyuryo As Integer) As DataTable
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT jyuryo_max, kihonryokin_amn")
            sql.AppendLine(" FROM T070FrtYbnRat")
            sql.AppendLine(" WHERE yubin_sbt = :yubin_sbt")
            sql.AppendLine(" AND kikakugai_flg = :kikakugai_flg")
            sql.AppendLine(" AND atsusa_sbt = :atsusa_sbt")
            sql.AppendLine(" AND jyuryo_max >= :jyuryo")
            sql.AppendLine(" ORDER BY jyuryo_max")
            Dim dt As New DataTable
            Using query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                query.SetString("yubin_sbt", yubinSbt)
                query.SetString("kikakugai_flg", kikakugaiFlg)
                query.SetString("atsusa_sbt", atsusaSbt)
                query.SetInt("jyuryo", jyuryo)
                query.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' 値の入る帯の料金を取得する（なければNothing）
        ''' </summary>
        Private Shared Function SelectFee(ByVal feeCd As String, ByVal value As Integer) As DataRow
            Dim sql As New StringBuilder
            sql.AppendLine(" SELECT max_val, fee_amn, fee_pct")
            sql.AppendLine(" FROM T070FrtFee")
            sql.AppendLine(" WHERE fee_cd = :fee_cd")
            ' A value above every max_val for the code finds no row, so the caller treats the fee
            ' as missing.
            sql.AppendLine(" AND max_val >= :max_val")
            sql.AppendLine(" ORDER BY max_val")
            Dim dt As New DataTable
            Using query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
                query.SetString("fee_cd", feeCd)
                query.SetInt("max_val", value)
                query.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            ' The first row is the smallest max_val that is at least the value, which is the band
            ' that contains it.
            Return dt.Rows(0)
        End Function

    End Class
End Namespace
