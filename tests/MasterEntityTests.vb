Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' マスタ・辞書のエンティティ：画面が頼る検索を、シードのデータ（db/seed/30_master.sql）で確かめる。
''' </summary>
Public Class MasterEntityTests
    Implements IClassFixture(Of MasterEntityTests.Database)

    ''' <summary>クラスの最初に一度だけデータベースを作り直す</summary>
    Public Class Database
        ''' <summary>
        ''' xUnit builds this fixture once, before the class's first test, so the database is reset
        ''' a single time and every test in the class reads the same seeded rows.
        ''' </summary>
        Public Sub New()
            TestDb.Reset()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this constructor runs before every test and
    ''' puts the shared SystemContext flags back after a test changes them.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
        ' 画面と同じく、顧客・商品はログイングループの共用、記事はユーザーのもの
        SystemContext.CommonCust = 1
        SystemContext.CommonPdt = 1
        SystemContext.CommonKiji = 0
    End Sub

    <Fact>
    Public Sub Customer_ByPhone_MatchesDigitsOnlyAndRole()
        ' マスタの "03-1111-2222" を数字だけで引ける。顧客 C0001 はお届け先・ご依頼主・集荷先のどれにも使える
        Dim dt As DataTable = T070CliMst.GetKokyakuDataByTel("0311112222", "2", Nothing)
        ' The seed stores the number with hyphens, yet the digits-only input matches exactly one
        ' row, so the lookup compares digits only.
        Assert.Equal(1, dt.Rows.Count)
        ' ConvertDrToStructure copies the row into the structure, including the customer's article
        ' text kiji1.
        Dim kokyaku As T070CliMst.ProductRow = T070CliMst.ConvertDrToStructure(dt.Rows(0))
        Assert.Equal("C0001", kokyaku.kokyaku_key_cd)
        Assert.Equal("書類在中", kokyaku.kiji1)

        ' C0002 はお届け先だけなので、ご依頼主としては見つからない
        Assert.Equal(1, T070CliMst.GetKokyakuDataByTel("0633334444", "2", Nothing).Rows.Count)
        ' With the same phone number, role "1" returns no rows while role "2" returns one, so the
        ' role filter is applied on top of the phone match.
        Assert.Equal(0, T070CliMst.GetKokyakuDataByTel("0633334444", "1", Nothing).Rows.Count)
    End Sub

    <Fact>
    Public Sub Customer_ByKeyCode_ReadsSharedOrOwnRowsByCommonCust()
        ' 共用する（1）ときはグループの顧客（顧客通番 2）、しないとき（0）はユーザーの顧客（顧客通番 12）を引く
        Assert.Equal("2", T070CliMst.GetKokyakuData("C0002", "2").Rows(0)("kokyaku_long_seq").ToString())
        ' SystemContext is shared static state. Changing it mid-test switches the same call to the
        ' user's own rows, and the next test's constructor sets it back to 1.
        SystemContext.CommonCust = 0
        Dim dt As DataTable = T070CliMst.GetKokyakuData("C0002", "2")
        ' Exactly one row comes back: the user's own row replaces the group's row rather than
        ' adding to it.
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("12", dt.Rows(0)("kokyaku_long_seq").ToString())
    End Sub

    <Fact>
    Public Sub PostalCode_GivesAddressAndSortNumber()
        ' The address list is searched with the seven digits and no hyphen.
        Dim dt As DataTable = T021PostalCodeList.SelectDataFromPostalCode("1000005")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("千代田区", dt.Rows(0)("D20CtyDivWadTwnVlgNme").ToString())
        Assert.Equal("丸の内", dt.Rows(0)("LclAdrNme").ToString())

        ' 仕分け番号は画面の郵便番号（"-" 付き）のまま引ける
        Dim sortNo As DataTable = T021SortNo.FindByPrimaryKey("100-0005")
        Assert.Equal("13101002000", sortNo.Rows(0)("JISCD").ToString())
        ' Joins the three sort columns into one string so a single assertion checks them in order:
        ' "100", then "001", then "02".
        Assert.Equal("100" & "001" & "02", sortNo.Rows(0)("SrtNumTmnNum").ToString() & sortNo.Rows(0)("SrtNumDlvStoNum").ToString() & sortNo.Rows(0)("SrtNumDlvStoSrt").ToString())
    End Sub

    <Fact>
    Public Sub Product_ByNameThenByCode_SkipsSetCodes()
        ' A match on the full-width product name returns exactly one product.
        Dim dt As DataTable = T070PdtMst.GetShohinDataFromName("テスト商品Ｂ")
        Assert.Equal(1, dt.Rows.Count)
        Dim product As T070PdtMst.ProductRow = T070PdtMst.GetPostRow(dt.Rows(0))
        Assert.Equal("S002", product.shohin_cd)
        ' The tax rate class comes back as text.
        Assert.Equal("2", product.tax_rate_kbn)

        ' FindByPrimaryKeyNotSetShohin returns a row for a plain product and Nothing for SET01,
        ' which the next test shows to be a set.
        Assert.NotNull(T070PdtMst.FindByPrimaryKeyNotSetShohin(product.shohin_cd, Nothing))
        Assert.Null(T070PdtMst.FindByPrimaryKeyNotSetShohin("SET01", Nothing))
    End Sub

    <Fact>
    Public Sub SetProduct_ListsComponentsInOrder()
        ' Components come back in their listed order, S001 then S002, with each one's quantity.
        Dim dt As DataTable = T070GrpPdtMst.GetSetShohinData("SET01")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("S001", dt.Rows(0)("shohin_cd").ToString())
        Assert.Equal("S002", dt.Rows(1)("shohin_cd").ToString())
        Assert.Equal(2D, CDec(dt.Rows(1)("shohin_suryo")))
        Assert.Equal("テストセット", T070GrpPdtMst.GetSetShohinNm("SET01"))
        ' A plain product code has no components, so it yields an empty table rather than Nothing.
        Assert.Equal(0, T070GrpPdtMst.GetSetShohinData("S001").Rows.Count)
    End Sub

    <Fact>
    Public Sub CodeList_SortedListFollowsDisplayOrder()
        Dim sorted As DataTable = T070CodMst.GetCodeListSort("敬称区分")
        Dim byCode As DataTable = T070CodMst.GetCodeList("敬称区分")
        ' The sorted list follows display order. Code "0" comes last there, although it comes
        ' first when the list is ordered by code.
        Assert.Equal({"1", "2", "3", "0"}, sorted.Rows.Cast(Of DataRow)().Select(Function(r) r("code_no").ToString()).ToArray())
        Assert.Equal("0", byCode.Rows(0)("code_no").ToString())
        ' FindByPrimaryKey takes the category and the code and returns one row, read by column
        ' name.
        Assert.Equal("御中", T070CodMst.FindByPrimaryKey("敬称区分", "2")("code_nm").ToString())
    End Sub

    <Fact>
    Public Sub DeliveryGroup_ExpandsToItsRecipients()
        Assert.Equal("テスト届け先グループ", T070GrpDlivryPlcMst.GetTodokeGroupNm("G001"))
        ' An unknown group code gives String.Empty, not Nothing, so callers can compare the result
        ' directly.
        Assert.Equal(String.Empty, T070GrpDlivryPlcMst.GetTodokeGroupNm("G999"))

        ' Unlike the shared lookups above, this entity call takes the DataAccess instance
        ' explicitly.
        Dim members As DataTable = EntT070GrpDlivryPlcMst.GetKokyakuGroupDetailData(Byd.Connection.DataAccess.GetInstance(), "G001")
        Assert.Equal({"C0002", "C0003"}, members.Rows.Cast(Of DataRow)().Select(Function(r) r("kokyaku_key_cd").ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub CodAmounts_StampDutyAndRemittanceFeeFollowTheBands()
        ' 49,999 gives "0" and 50,000 gives "200", so the stamp-duty band starts exactly at
        ' 50,000. The amount is read from CONSTANT01 as text.
        Assert.Equal("0", T070SigStgMst.GetShinainshizei_kingaku(49999D)("CONSTANT01").ToString())
        Assert.Equal("200", T070SigStgMst.GetShinainshizei_kingaku(50000D)("CONSTANT01").ToString())
        ' Between these two calls both the amount and the flag change, from 30,000 with "0" to
        ' 30,001 with "1", and the fee rises from 130 to 440.
        Assert.Equal("130", T070SigStgMst.GetShinasokin_amn(30000D, "0")("CONSTANT01").ToString())
        Assert.Equal("440", T070SigStgMst.GetShinasokin_amn(30001D, "1")("CONSTANT01").ToString())
    End Sub

    <Fact>
    Public Sub DeliveryDays_EstimateAndDesignatedDate()
        ' days, jikantai and biko are outputs. The same errors Hashtable is passed to every call
        ' below.
        Dim days As Integer
        Dim jikantai As String = String.Empty
        Dim biko As String = String.Empty
        Dim errors As New Hashtable
        ' 差出はユーザーの郵便局の郵便番号（画面の到着予定と同じ）。東京から大阪は翌日の午後
        Dim fromZip As String = T021Office.SelectUserPostalCode().Rows(0)("postalcode").ToString()
        Assert.Equal("1000005", fromZip)
        ' Arguments are origin zip, destination zip, start date (yyyyMMdd), then the designated
        ' delivery date in the fifth place (empty here). days and jikantai are filled on success.
        Assert.True(T021DeliveryDays.GetDeliveryDays(fromZip, "5300001", "20250107", "", "", "", "", "", "0", "0", "0", "0", "0", "0", days, jikantai, biko, errors))
        Assert.Equal(1, days)
        Assert.Equal("午後", jikantai)
        ' 札幌へは2日掛かるので、翌日の配達指定はできない
        Assert.False(T021DeliveryDays.GetDeliveryDays("1000005", "0600001", "20250107", "", "20250108", "", "", "", "0", "0", "0", "0", "0", "0", days, jikantai, biko, errors))
        ' 2025/01/09 is two days after the start and is accepted, which also shows that the
        ' slash-separated date format is parsed.
        Assert.True(T021DeliveryDays.GetDeliveryDays("1000005", "0600001", "20250107", "", "2025/01/09", "", "", "", "0", "0", "0", "0", "0", "0", days, jikantai, biko, errors))
        ' 知らない郵便番号は届け先の誤り
        Assert.False(T021DeliveryDays.GetDeliveryDays("1000005", "9999999", "20250107", "", "", "", "", "", "0", "0", "0", "0", "0", "0", days, jikantai, biko, errors))
        Assert.True(CBool(errors("1")))
    End Sub

    <Fact>
    Public Sub DaibikiKbn_YuPackCodFindsItsLabelProductAndCustomer()
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data.Head.com_member_id = SystemContext.ComMemberID
        data.Head.com_pc_id = SystemContext.ComPcID
        data.Head.login_user_id = SystemContext.LoginUserID
        data.Head.yubin_sbt = "0"
        data.Head.daibiki_sbt = "1"
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim matome As String = String.Empty

        ' GetDaibikiKbnStandard fills three outputs from the head: the label product row, the
        ' member table and the matome flag.
        Assert.True(BizCommon.GetDaibikiKbnStandard(data, product, memberFar, matome))
        ' ゆうパックの代引は 'ゆうパック' の行より先に 'ゆうパック代引' の行に当たる
        Assert.Equal("100002", product("label_print_shohin_cd").ToString())
        Assert.Equal("1", memberFar.Rows(0)("fpd_shinnsei098").ToString())
        Assert.Equal("00001", memberFar.Rows(0)("fd_LbrOBsCod").ToString())
        Assert.Equal("1", matome)
    End Sub

    <Fact>
    Public Sub PrintTypes_YuPackMotobaraiGetsItsLabel()
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data.Head.com_member_id = SystemContext.ComMemberID
        data.Head.com_pc_id = SystemContext.ComPcID
        data.Head.login_user_id = SystemContext.LoginUserID
        data.Head.input_kbn = "3"
        data.Head.yubin_sbt = "0"
        data.Head.motochaku_sbt = "0"
        data.Head.daibiki_sbt = "0"
        data.Head.kakitome_security_sbt = "0"
        data.Head.horei_sbt = "0"
        data.Head.kukoriyo_kbn = "0"
        data.Head.leisure_kbn = "0"
        data.Head.haitatsushitei_zon_kbn = ""

        ' The head flags above act as the filter. With these values exactly one print number,
        ' "101", qualifies.
        Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems(data)
        Assert.Equal({"101"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r("comprint_no").ToString()).ToArray())
        Assert.Equal("ゆうパック元払サーマルラベル", dt.Rows(0)("report_type_nm").ToString())
        ' GetYobi5Kbn looks up its value by print number alone, with no head data.
        Assert.Equal("1", T070PrtLblCnfMst.GetYobi5Kbn("101"))
    End Sub

    <Fact>
    Public Sub Airport_ValueCarriesCounterZipAndOffice()
        Dim dt As DataTable = T021Airport.GetT021AirportData()
        ' VALUE_MEMBER joins the counter code, postal code and office code with commas. Its middle
        ' part equals AirPrtPslNum.
        Assert.Equal("HND1,1440041,00002", dt.Rows(0)("VALUE_MEMBER").ToString())
        Assert.Equal("1440041", dt.Rows(0)("AirPrtPslNum").ToString())
    End Sub

End Class
