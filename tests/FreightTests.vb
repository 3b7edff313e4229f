Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 運賃計算：画面と一括再計算が呼ぶ UnchinCalculator を、db/seed/40_freight.sql の料金表で確かめる。
''' プロジェクトのデータベース（db/dbctl.sh start）で動かす。
''' </summary>
<Collection("Database")>
Public Class FreightTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the database is initialized before every test.
    ''' The Database collection keeps these tests from running in parallel with the others in that
    ''' collection.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
    End Sub

    ''' <summary>東京都から、60サイズ、元払、割引・割増なし（画面が組むのと同じ値）</summary>
    Private Shared Function YuPack(ByVal todokeJisCd As String) As YuPackUnchinParameter
        ' Each call returns a new parameter, so a test can change fields without affecting other
        ' tests. Every surcharge and discount flag starts at "0", so a test switches on only what
        ' it checks.
        Return New YuPackUnchinParameter With {
            .sashidashi_ken_jis = "13", .sashidashi_shiku_jis = "101", .todoke_jis_cd = todokeJisCd,
            .size_kbn = "060", .motochaku_sbt = "0", .oufuku_sbt = "0", .daibiki_sbt = "0", .tudodai_sbt = "0",
            .horei_sbt = "0", .kukoriyo_kbn = "0", .leisure_kbn = "0", .kakitome_security_sbt = "0", .honnin_sbt = "0",
            .over_25kg_kbn = "0", .yuso_kosu = 1, .sashidashi_kbn = "0", .yupack_oufukuwari_kbn = "0",
            .yupack_suryowari_kbn = "0", .yupack_fukusuwari_kbn = "0", .yupack_doitsuwari_kbn = "0",
            .yupack_seisakuwari_kbn = "0"}
    End Function

    ''' <summary>定形外郵便、120g、書留・速達・代引なし</summary>
    Private Shared Function Yubin() As YubinUnchinParameter
        ' Each call returns a new parameter, and weight 120 is the input that sets the postage
        ' here. atsusa_sbt stays empty; only the test that switches to kind "9" fills it.
        Return New YubinUnchinParameter With {
            .yubin_sbt = "3", .yumail_spsiyo_kbn = "0", .kakitome_security_sbt = "0", .haitatsushitei_sbt = "0",
            .daibiki_sbt = "0", .haiten_area = "0", .haitatsushitei_yobi_sbt = "0", .songaiyosyo_amn = 0,
            .shohin_jyuryo_amn = 120, .daibiki_shinadai_kingaku = 0, .atsusa_sbt = "", .teikeigaikikakugai_flg = "0"}
    End Function

    <Fact>
    Public Sub YuPack_FreightComesFromSizeAndTheZoneBetweenTheAreas()
        ' The two destination codes differ only in their leading digits (13 against 47), so the
        ' difference between 810 and 1430 comes from the zone between the areas.
        Dim tokyo As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(YuPack("13101001000"))
        Dim okinawa As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(YuPack("47201001000"))

        Assert.True(tokyo.Result)
        Assert.Equal(810, tokyo.Unchin_amn)
        Assert.Equal(810, tokyo.Ryosyu_amn)
        ' The expected 73 equals 810 × 10 / 110 = 73.6 with the fraction dropped.
        Assert.Equal(73, tokyo.unchinshohizei_amn)
        Assert.True(okinawa.Result)
        Assert.Equal(1430, okinawa.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub YuPack_SenderGivenAsPostOfficeCodes_UsesThatOfficesPrefecture()
        ' R-PS 連携の支店連携：差出人県地域・市区町村に店所コード（丸の内テスト郵便局 001/00001、東京都）が入る
        Dim param As YuPackUnchinParameter = YuPack("47201001000")
        ' The sender fields hold a three-digit and a five-digit office code instead of two- and
        ' three-digit JIS codes. The expected 1430 equals the JIS-coded sender case to the same
        ' destination, so the office must resolve to the same prefecture.
        param.sashidashi_ken_jis = "001"
        param.sashidashi_shiku_jis = "00001"

        Dim result As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(param)

        Assert.Equal(1430, result.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub YuPack_DestinationWithoutJisCodeCannotBeCalculated()
        ' An empty destination code is reported through Result being False, not through an
        ' exception.
        Assert.False(UnchinCalculator.CalculateUnchin(YuPack(String.Empty)).Result)
    End Sub

    <Fact>
    Public Sub YuPack_DiscountsAreSubtractedFromTheFreight()
        Dim param As YuPackUnchinParameter = YuPack("13101001000")
        param.sashidashi_kbn = "1"
        param.yupack_doitsuwari_kbn = "1"

        Dim result As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(param)

        Assert.Equal(810, result.Unchin_amn)
        ' With both discounts on, 180 is expected to come off, leaving 810 − 180 = 630.
        Assert.Equal(180, result.Waribiki_amn)
        Assert.Equal(630, result.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub YuPack_RoundTripChargesTheReturnLegLessTenPercent()
        Dim param As YuPackUnchinParameter = YuPack("27100001000")
        param.oufuku_sbt = "1"
        param.yupack_oufukuwari_kbn = "1"

        Dim result As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(param)

        ' fukurounchin_amn is the return leg's own freight, 870. Ten percent of it, 87, is the
        ' round-trip discount, so the total is 870 + 870 − 87 = 1653.
        Assert.Equal(870, result.fukurounchin_amn)
        Assert.Equal(87, result.Waribiki_amn)
        Assert.Equal(870 + 870 - 87, result.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub YuPack_ChilledAndSecurityAreSurcharges()
        Dim param As YuPackUnchinParameter = YuPack("13101001000")
        param.size_kbn = "080"
        param.horei_sbt = "1"
        param.kakitome_security_sbt = "2"

        Dim result As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(param)

        ' At size 080 the base freight is 1030. The chilled fee 340 and the security fee 380 both
        ' count in Warimashi_amn (720), giving 1750.
        Assert.Equal(340, result.horei_amn)
        Assert.Equal(340 + 380, result.Warimashi_amn)
        Assert.Equal(1030 + 340 + 380, result.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub YuPack_ChilledIsNotOfferedAbove120()
        Dim param As YuPackUnchinParameter = YuPack("13101001000")
        param.size_kbn = "140"
        param.horei_sbt = "1"

        ' Size 140 with chilled set fails as a whole; it does not fall back to the price without
        ' the chilled fee.
        Assert.False(UnchinCalculator.CalculateUnchin(param).Result)
    End Sub

    <Fact>
    Public Sub YuPack_CashOnDeliveryFeeFollowsTheAmount()
        Dim param As YuPackUnchinParameter = YuPack("13101001000")
        param.daibiki_sbt = "1"
        param.daibiki_shinadai_kingaku = 20000

        Dim result As YuPackUnchinResult = UnchinCalculator.CalculateUnchin(param)

        ' For a collected amount of 20000 the fee is expected to be 330, added on top of the 810
        ' freight.
        Assert.Equal(330, result.Daibiki_hikikae_amn)
        Assert.Equal(810 + 330, result.Ryosyu_amn)
    End Sub

    <Fact>
    Public Sub Yubin_PostageComesFromKindAndWeight()
        Dim result As YubinUnchinResult = UnchinCalculator.CalculateUnchin(Yubin())

        Assert.True(result.Result)
        ' For 120 g the expected weight step is 150, the band the weight falls into. Its rate,
        ' 210, is the whole charge because nothing else is switched on.
        Assert.Equal(210, result.kihonryokin_amn)
        Assert.Equal(150, result.sikichi_jyuryo_amn)
        Assert.Equal(210, result.ryosyu_amn)
    End Sub

    <Fact>
    Public Sub Yubin_OutOfStandardHasItsOwnRates()
        Dim param As YubinUnchinParameter = Yubin()
        param.teikeigaikikakugai_flg = "1"

        ' The out-of-standard flag alone moves the same 120 g item from 210 to 300.
        Assert.Equal(300, CType(UnchinCalculator.CalculateUnchin(param), YubinUnchinResult).kihonryokin_amn)
    End Sub

    <Fact>
    Public Sub Yubin_WeightZeroCannotBeCalculatedExceptYuPacketByThickness()
        Dim param As YubinUnchinParameter = Yubin()
        param.shohin_jyuryo_amn = 0
        ' The same parameter is reused, so weight stays 0 for the second call. Kind "9" must
        ' therefore price from thickness "2" alone, expected 310.
        Assert.False(UnchinCalculator.CalculateUnchin(param).Result)

        param.yubin_sbt = "9"
        param.atsusa_sbt = "2"
        Assert.Equal(310, CType(UnchinCalculator.CalculateUnchin(param), YubinUnchinResult).ryosyu_amn)
    End Sub

    <Fact>
    Public Sub Yubin_RegisteredExpressAndCashOnDeliveryAreAdded()
        Dim param As YubinUnchinParameter = Yubin()
        param.kakitome_security_sbt = "2"
        param.songaiyosyo_amn = 200000
        param.haitatsushitei_sbt = "1"
        param.daibiki_sbt = "1"
        param.daibiki_shinadai_kingaku = 5000

        Dim result As YubinUnchinResult = UnchinCalculator.CalculateUnchin(param)

        ' Registered with 200000 declared costs 580, and express at 300 is the only amount in
        ' warimashi_amn. Cash on delivery of 5000 costs 265, so the total is 210 + 580 + 300 + 265
        ' = 1355.
        Assert.Equal(580, result.kakitome_amn)
        Assert.Equal(300, result.sokutatsushitei_amn)
        Assert.Equal(300, result.warimashi_amn)
        Assert.Equal(265, result.daibiki_hikikae_amn)
        Assert.Equal(210 + 580 + 300 + 265, result.ryosyu_amn)
    End Sub

End Class
