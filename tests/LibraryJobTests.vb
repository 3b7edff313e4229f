Imports System.IO
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' The library's jobs for callers beyond this program: ZIP files, QR values, the COD rules,
''' import settings, custom layouts and the dictionary reads, on the seed database (db/seed).
''' Changes to the data are made inside a transaction on the shared connection and rolled back.
''' </summary>
Public Class LibraryJobTests
    Implements IClassFixture(Of LibraryJobTests.Database)

    ''' <summary>Fresh database once for the class.</summary>
    Public Class Database
        ''' <summary>
        ''' xUnit builds this fixture once, before the first test of the class, so TestDb.Reset runs
        ''' a single time and every test here shares that one database. Any test that changes data
        ''' must roll it back or undo it itself, or later tests no longer see the seed.
        ''' </summary>
        Public Sub New()
            TestDb.Reset()
        End Sub
    End Class

    ''' <summary>
    ''' xUnit creates a new instance of the test class for each test, so TestDb.Initialize runs
    ''' before every test while Reset runs only once. Tests that change SystemContext, such as the
    ''' member-link test, can rely on the next test starting from initialized values.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
    End Sub

    ''' <summary>
    ''' Binds each value, in order, to a named parameter p0, p1 and so on, so the SQL must use :p0,
    ''' :p1 placeholders in that order. Every value is passed through CStr and bound as a string.
    ''' With no values the SQL runs unparameterized. Because it goes through
    ''' DataAccess.GetInstance(), it runs inside whatever transaction the test has begun on that
    ''' shared instance.
    ''' </summary>
    Private Shared Sub Execute(ByVal sql As String, ByVal ParamArray values As Object())
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            For i As Integer = 0 To values.Length - 1
                query.SetString("p" & i, CStr(values(i)))
            Next
            query.ExecuteNoQuery()
        End Using
    End Sub

    ''' <summary>A Yu-Pack COD shipment of the seed member (yubin_sbt 0, daibiki_sbt 1).</summary>
    Private Shared Function NewCodShipment() As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' The identity fields come from SystemContext, so the BizCommon dictionary lookups find
        ' the seed member's rows. Tests that need another member or linkage overwrite the header
        ' fields after this call.
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data.Head.com_member_id = SystemContext.ComMemberID
        data.Head.com_pc_id = SystemContext.ComPcID
        data.Head.login_user_id = SystemContext.LoginUserID
        data.Head.yubin_sbt = "0"
        data.Head.daibiki_sbt = "1"
        Return data
    End Function

#Region "SystemContext"
    <Fact>
    Public Sub AllowConfirmMsg_FollowsSetting58Code1()
        ' With the seed data the check passes. BeginTransaction is on the same instance that
        ' Execute uses, so both statements below run inside it.
        Assert.True(SystemContext.AllowConfirmMsg())
        DataAccess.GetInstance().BeginTransaction()
        Try
            ' Only the 58/1 row's CONSTANT01 changes. Setting it to '0' is enough to turn the
            ' answer to False.
            Execute("UPDATE T070SigStgMst SET CONSTANT01 = '0' WHERE SYS_CODE_ID = '58' AND CODE_NO = '1'")
            Assert.False(SystemContext.AllowConfirmMsg())
            ' With every code-58 row gone the answer is still False, so a missing setting counts
            ' as not allowed rather than raising an error.
            Execute("DELETE FROM T070SigStgMst WHERE SYS_CODE_ID = '58'")
            Assert.False(SystemContext.AllowConfirmMsg())
        Finally
            ' The rollback sits in Finally so the setting rows come back even when an assert
            ' fails. Otherwise the later tests sharing this class's database would see a changed
            ' setting.
            DataAccess.GetInstance().Rollback()
        End Try
    End Sub

    <Fact>
    Public Sub Settings_SavedAndLoadedBack()
        ' name is the relative form passed to SystemContext, and file is the same file under the
        ' program's base directory. The copy overwrites (True), so a file left by an interrupted
        ' run does not make File.Copy fail.
        Dim name As String = "Configuration\LibraryTest.XML"
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "LibraryTest.XML")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Settings.XML"), file, True)
        Try
            Dim settings As SysSettings = SystemContext.GetSettings(name)
            ' SQLType 1 is read from the copied Settings.XML, which shows that GetSettings
            ' resolved the relative name to the copy.
            Assert.Equal(1, settings.SQLType)
            settings.EntryType_Yupack = "03"
            settings.PrintOutputFolder = "/tmp/labels"
            ' The settings are saved under the same relative name and read back into a fresh
            ' object. The two changed fields must round-trip, and PortNo, which was never touched,
            ' must survive the save unchanged.
            SystemContext.SaveSettings(settings, name)

            Dim loaded As SysSettings = SystemContext.GetSettings(name)
            Assert.Equal("03", loaded.EntryType_Yupack)
            Assert.Equal("/tmp/labels", loaded.PrintOutputFolder)
            Assert.Equal(settings.PortNo, loaded.PortNo)
        Finally
            ' Deleting the copy in Finally also sets up the last check: the same name is read
            ' again once the file no longer exists.
            IO.File.Delete(file)
        End Try
        ' A missing file gives empty settings.
        Assert.Null(SystemContext.GetSettings(name).ServerName)
    End Sub
#End Region

#Region "ZipUtility"
    <Fact>
    Public Sub ZipUtility_ZipsAndUnzipsTextWithPassword()
        ' The folder name carries a GUID in "N" format (32 hex digits, no hyphens), so repeated or
        ' parallel runs never share a folder. The whole tree is removed in Finally.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-zip-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Dim zipPath As String = Path.Combine(dir, "text.zip")
            ' The string is written as the single entry "text.txt", protected by "secret". UnZip
            ' with the same password hands the entry back as a MemoryStream.
            ZipUtility.ZipFile("ゆうパック 123", zipPath, "text.txt", 9, "secret")

            Dim stream As MemoryStream = ZipUtility.UnZip(zipPath, "secret")
            ' ToArray copies the whole buffer whatever the stream's Position is, so the read does
            ' not depend on where UnZip left the stream.
            Dim bytes As Byte() = stream.ToArray()

            ' The entry starts with the UTF-16LE byte order mark written by ZipFile.
            Assert.Equal(&HFF, CInt(bytes(0)))
            Assert.Equal(&HFE, CInt(bytes(1)))
            ' The decode skips the two mark bytes and reads the rest as UTF-16LE
            ' (Encoding.Unicode). The Japanese text and the digits must come back unchanged.
            Assert.Equal("ゆうパック 123", System.Text.Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ZipUtility_FastZipCarriesAFolderTreeThatOnlyItsPasswordOpens()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-fastzip-" & Guid.NewGuid().ToString("N"))
        Dim source As String = Path.Combine(dir, "src")
        ' CreateDirectory makes every missing parent, so this one call creates dir, src and
        ' src\sub.
        Directory.CreateDirectory(Path.Combine(source, "sub"))
        Try
            File.WriteAllText(Path.Combine(source, "a.csv"), "1,2,3")
            File.WriteAllText(Path.Combine(source, "sub", "b.csv"), "4,5,6")
            Dim zipPath As String = Path.Combine(dir, "tree.zip")
            ' The whole source tree is packed, including the sub folder, under the password "pw".
            ZipUtility.FastCreateZip(zipPath, source, "", "pw")

            ' A wrong password must fail. ThrowsAny accepts any exception type, including derived
            ' ones, so the test does not depend on which exception class the zip code raises. The
            ' "wrong" target lies inside dir, so anything half-extracted is removed in Finally.
            Assert.ThrowsAny(Of Exception)(Sub() ZipUtility.FastExtractZip(zipPath, Path.Combine(dir, "wrong"), "", "other"))

            ' With the right password both files come back with their relative folder layout, so
            ' sub\b.csv keeps its subfolder.
            ZipUtility.FastExtractZip(zipPath, Path.Combine(dir, "out"), "", "pw")
            Assert.Equal("1,2,3", File.ReadAllText(Path.Combine(dir, "out", "a.csv")))
            Assert.Equal("4,5,6", File.ReadAllText(Path.Combine(dir, "out", "sub", "b.csv")))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub
#End Region

#Region "QRCodeValueBuilder"
    <Fact>
    Public Sub KokyakuQR_CarriesTheCustomerOfTheLabelProduct()
        ' The builders read the values by key. Only the label product code is needed to reach the
        ' customer data of the seed dictionary row.
        Dim values As New Dictionary(Of String, Object) From {{"label_print_shohin_cd", "100002"}}

        ' The short value has the four fields CCH, CID, CN1 and CN2, joined by ";". The full value
        ' below adds CPN, CAR and CPD and ends with ":" after the last field.
        Assert.Equal("CCH:01;CID:1000000001001001001;CN1:テスト通販株式会社;CN2:本社",
                     QRCodeValueBuilder.CreateKokyakuQRValue(values))
        Assert.Equal("CCH:01;CID:1000000001001001001;CN1:テスト通販株式会社;CN2:本社;CPN:1000001;CAR:東京都千代田区千代田１－１;CPD:20200401:",
                     QRCodeValueBuilder.CreateKokyakuQRFullValue(values))
        ' A label product the user has no dictionary row for gives no value.
        values("label_print_shohin_cd") = "999999"
        ' An unknown product yields an empty string rather than an exception or a partial value.
        Assert.Equal("", QRCodeValueBuilder.CreateKokyakuQRFullValue(values))
    End Sub

    <Fact>
    Public Sub HikiukeQR_MapsTheTimeSlotAndPacksTheHandlingFlags()
        ' Every value is a string, as the builder would get it from a data row, including the
        ' amounts and the "0" tax.
        Dim values As New Dictionary(Of String, Object) From {
            {"tsuiseki_no", "123456789012"}, {"kokyaku_zip", "100-0005"}, {"haitatsushitei_ymd", "2025/01/09"},
            {"haitatsushitei_zon_kbn", "62"}, {"over_25kg_kbn", "1"}, {"daibiki_matome_kbn", "0"},
            {"kakitome_security_sbt", "2"}, {"daibiki_sbt", "1"}, {"horei_sbt", "0"},
            {"daibiki_shinadai_kingaku", "12000"}, {"daibiki_shinashohizei_kingaku", "0"}}

        ' 62 (12-14) is 52 on the code; flags relay, over 25 kg, not grouped, security, COD = 1 1100 1100 = 1CC;
        ' a COD tax of "0" is left blank.
        Assert.Equal("YPH:01,123456789012,1000005,20250109,52,1CC,12000,;", QRCodeValueBuilder.CreateHikiukeQRValue(values))

        ' Missing keys keep their places empty; only the relay and the "not grouped" flags stay set.
        Assert.Equal("YPH:01,,,,,140,,;", QRCodeValueBuilder.CreateHikiukeQRValue(New Dictionary(Of String, Object)))
    End Sub
#End Region

#Region "BizCommon"
    ''' <summary>
    ''' The columns are matome ("1" single, "2" grouped), the hikikaekin flag, the piece count kosu,
    ''' the branch number edaNo, security and the amount. Most rows put the amount just past the
    ''' limit named in the row's comment, so False shows that limit is enforced. The first two rows
    ''' differ only in security, and 300001 flips from refused to accepted. The edaNo "2" row passes
    ''' 0 to show that a later piece without an amount is refused.
    ''' </summary>
    <Theory>
    <InlineData("1", False, "", "", False, 300001, False)>     ' single shipment: limit 6
    <InlineData("1", False, "", "", True, 300001, True)>       ' single shipment with security: limit 7
    <InlineData("2", True, "3", "1", False, 900003, False)>    ' grouped total over 3 pieces: limit 3 per piece
    <InlineData("2", True, "10", "1", True, 3000001, False)>   ' grouped total: limit 5 for the whole
    <InlineData("2", False, "3", "0", False, 1000001, False)>  ' amount per piece times 3: limit 5
    <InlineData("2", False, "3", "2", False, 0, False)>        ' a later piece only needs an amount
    <InlineData("2", False, "", "", True, 500000, True)>       ' grouped without pieces: limit 4
    Public Sub CheckShinadai_HoldsTheAmountToTheLimitOfItsCase(matome As String, hikikaekin As Boolean, kosu As String, edaNo As String,
                                                               security As Boolean, amount As Integer, expected As Boolean)
        ' message starts empty and is filled by CheckShinadai. It is checked only on refusal,
        ' because its content on success is not part of the contract under test.
        Dim message As String = String.Empty
        Assert.Equal(expected, BizCommon.CheckShinadai(matome, hikikaekin, kosu, edaNo, security, amount, message))
        If Not expected Then Assert.Contains("代金引換金額", message)
    End Sub

    <Fact>
    Public Sub DaibikiKbnSyukka_FindsTheShippingDestinationMembersDictionary()
        ' The sender side (com_*) has no dictionary; the destination member 002 (saki_*) has.
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewCodShipment()
        ' The keys are padded to the same widths the other tests here use for member, PC and user
        ' (8, 4 and 30 characters). The lookup is done with these exact values, so trimmed keys
        ' would not stand in for them.
        data.Head.com_member_id = "099     "
        data.Head.saki_com_member_id = "002     "
        data.Head.saki_com_pc_id = "001 "
        data.Head.saki_login_user_id = "usr2".PadRight(30)
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim matome As String = String.Empty

        ' product, memberFar and matome are outputs filled by the call. The assertions read the
        ' destination member's product, its far row with fpd_ent_cod, and matome "1".
        Assert.True(BizCommon.GetDaibikiKbnSyukka(data, product, memberFar, matome))
        Assert.Equal("100002", product("label_print_shohin_cd").ToString())
        Assert.Equal("1000000001", memberFar.Rows(0)("fpd_ent_cod").ToString())
        Assert.Equal("1", matome)
        ' The standard lookup works from the sender side, member 099, which has no dictionary. So
        ' it fails on the same data where the destination lookup succeeded.
        Assert.False(BizCommon.GetDaibikiKbnStandard(data, product, memberFar, matome))
    End Sub

    <Fact>
    Public Sub DaibikiKbnShitenCyokusetsu_TakesTheCodesOfTheNamedLinkage()
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewCodShipment()
        ' The linkage row is chosen by this shop name.
        data.Head.lin_shop_nm = "テスト物流センター"
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim memberBch As DataTable = Nothing
        Dim matome As String = String.Empty

        Assert.True(BizCommon.GetDaibikiKbnShitenCyokusetsu(data, product, memberFar, memberBch, matome))
        Assert.Equal("10001", memberBch.Rows(0)("lin_shop_cd").ToString())
        Assert.Equal("1", matome)

        ' The customer codes are the linkage's, not the member dictionary's.
        DataAccess.GetInstance().BeginTransaction()
        Try
            Execute("UPDATE T070MemberBchShpLnkageDic SET bes_cod = '999'")
            Assert.False(BizCommon.GetDaibikiKbnShitenCyokusetsu(data, product, memberFar, memberBch, matome))
        Finally
            DataAccess.GetInstance().Rollback()
        End Try

        ' The rollback has restored bes_cod, so here only the unknown name causes the failure.
        data.Head.lin_shop_nm = "知らない依頼先"
        Assert.False(BizCommon.GetDaibikiKbnShitenCyokusetsu(data, product, memberFar, memberBch, matome))
        ' memberBch comes back as an empty table, not Nothing, so callers can read Rows.Count
        ' without a null check.
        Assert.Equal(0, memberBch.Rows.Count)
    End Sub

    <Fact>
    Public Sub DaibikiKbnZenkoku_NeedsALinkageAndGivesTheSendersOffice()
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewCodShipment()
        ' With the sender's zip 530-0001, the in-charge table comes back with InChrgCorCod "002".
        data.Head.syuka_kokyaku_zip = "530-0001"
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim memberBch As DataTable = Nothing
        Dim chrCod As DataTable = Nothing
        Dim matome As String = String.Empty

        Assert.True(BizCommon.GetDaibikiKbnZenkoku(data, product, memberFar, memberBch, chrCod, matome))
        Assert.Equal("002", chrCod.Rows(0)("InChrgCorCod").ToString())
        Assert.Equal("1", matome)

        DataAccess.GetInstance().BeginTransaction()
        Try
            ' The zip is unchanged, but with every linkage row deleted the nationwide lookup
            ' fails, so a linkage is a precondition for it.
            Execute("DELETE FROM T070MemberBchShpLnkageDic")
            Assert.False(BizCommon.GetDaibikiKbnZenkoku(data, product, memberFar, memberBch, chrCod, matome))
        Finally
            DataAccess.GetInstance().Rollback()
        End Try
    End Sub

    <Fact>
    Public Sub DaibikiKbnStandard_GroupsOnlyWhereTheRuleAllows()
        Dim data As T070DpcPlnTrxHer.T070DpcPlnTrxData = NewCodShipment()
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim matome As String = String.Empty

        DataAccess.GetInstance().BeginTransaction()
        Try
            ' The member groups COD (FarClcPbyFlg 1), its COD settings don't (matome_use 0).
            Execute("UPDATE T070MemberFarDic SET FarClcPbyFlg = '1' WHERE com_member_id = :p0", "001")
            Assert.True(BizCommon.GetDaibikiKbnStandard(data, product, memberFar, matome))
            Assert.Equal("1", matome)
            ' The master's (User) calculation ignores matome_use: grouped.
            Assert.True(BizCommon.GetDaibikiKbnStandardUser(data, "0001", product, memberFar, matome))
            Assert.Equal("2", matome)
            ' BIZ32 answers "0" for a shipment without COD.
            data.Head.daibiki_sbt = "0"
            Assert.True(BizCommon.GetDaibikiKbnStandard(data, product, memberFar, matome, BizCommon.GETKIND.BIZ32))
            Assert.Equal("0", matome)
            ' Without COD the lookup returns product 100001, not the COD product 100002 seen in
            ' the other tests.
            Assert.Equal("100001", product("label_print_shohin_cd").ToString())
        Finally
            DataAccess.GetInstance().Rollback()
        End Try
    End Sub
#End Region

#Region "T070MstStgInpOupHer / T070Numbering"
    <Fact>
    Public Sub ImportSetting_SavedReadRewrittenAndDeleted()
        ' The transaction is begun on the shared instance that UpdateData receives and that
        ' Execute uses, so every change below is undone by the single rollback.
        Dim access As DataAccess = DataAccess.GetInstance()
        access.BeginTransaction()
        Try
            ' A caller saves a setting from a table of the stored columns (the key's columns come from SystemContext).
            Dim dt As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey("受注CSV")
            Dim row As DataRow = dt.NewRow()
            row("data_nm") = "受注CSV"
            row("io_kbn") = "1"
            row("display_seq") = 7
            row("filter_sbt") = "1"
            row("data_ptn") = 1
            row("file_path") = "C:\data\order.csv"
            dt.Rows.Add(row)
            ' UpdateData takes the open access, so the insert joins the transaction.
            Assert.True(T070MstStgInpOupHer.UpdateData(access, dt))

            Dim list As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerData("1")
            Assert.Equal(1, list.Rows.Count)
            ' The stored filter_sbt "1" is shown through its display name in the list.
            Assert.Equal("簡易編集", list.Rows(0)("filter_sbt_nm").ToString())
            ' With a second argument of "2" the same list no longer contains the saved row.
            Assert.Equal(0, T070MstStgInpOupHer.GetMstStgInpOupHerData("1", "2").Rows.Count)
            ' 7 is the display_seq just saved, so no other visible row has a higher one.
            Assert.Equal(7, T070MstStgInpOupHer.GetMaxDisplaySeq())

            ' Its item settings join the pattern's field definitions.
            Execute("INSERT INTO T070MstStgInpOupBDw (com_member_id, com_pc_id, login_group_id, login_user_id, filter_nm, field_nm, item_pos)" &
                    " VALUES (:p0, :p1, :p2, :p3, '受注CSV', 'todoke_kokyaku_zip', 3)",
                    SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginGroupID, SystemContext.LoginUserID)
            ' The filter names are passed already quoted as an SQL literal list. The result has
            ' one row per field definition of the pattern (4 here). The inserted row supplies
            ' item_pos only for its own field, and the definitions supply the rest, such as
            ' field_type.
            Dim items As DataTable = T070MstStgInpOupHer.GetMstStgInpOupDetailSet("'受注CSV'", "1")
            Assert.Equal(4, items.Rows.Count)
            Assert.Equal("3", items.Select("field_nm = 'todoke_kokyaku_zip'")(0)("item_pos").ToString())
            Assert.Equal("DATE", items.Select("field_nm = 'haisoyoteidd_ymd'")(0)("field_type").ToString())

            ' Saving again replaces the row.
            dt = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey("受注CSV")
            dt.Rows(0)("file_path") = "C:\data\order2.csv"
            ' Saving a key that already has a row must not add a second one: the count stays 1 and
            ' file_path takes the new value.
            T070MstStgInpOupHer.UpdateData(access, dt)
            dt = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey("受注CSV")
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("C:\data\order2.csv", dt.Rows(0)("file_path").ToString())

            ' Deleting by the data name empties the list again.
            Assert.True(T070MstStgInpOupHer.DeleteData(access, "受注CSV"))
            Assert.Equal(0, T070MstStgInpOupHer.GetMstStgInpOupHerData("1").Rows.Count)
        Finally
            access.Rollback()
        End Try
    End Sub

    <Fact>
    Public Sub GetNo_TheBarcodeSerialStartsAgainAfter999()
        Dim access As DataAccess = DataAccess.GetInstance()
        access.BeginTransaction()
        Try
            ' The counter is set to 998. The next two calls return 999 and then 1, not 1000, so
            ' the serial stays within three digits.
            Execute("UPDATE T070Numbering SET kanri_no = 998 WHERE kanri_cd = :p0", T070Numbering.JURYOSHO_ID_RENBAN)
            Assert.Equal(999, T070Numbering.GetNo(access, T070Numbering.JURYOSHO_ID_RENBAN))
            Assert.Equal(1, T070Numbering.GetNo(access, T070Numbering.JURYOSHO_ID_RENBAN))
        Finally
            access.Rollback()
        End Try
    End Sub
#End Region

#Region "T070SepDefLdgShtMstHer"
    Private Shared Function LayoutParam(ByVal edaNo As Integer, ByVal copyNo As Integer, ByVal name As String) As Hashtable
        ' The Hashtable keys match the layout columns. The branch number also names the report
        ' file, so edaNo 2 gives "YPK_MOTO_2.rpx". Branch and copy numbers go in as Integer and
        ' the rest as strings.
        Return New Hashtable From {{"comprint_no", "101"}, {"comprint_eda_no", edaNo}, {"copy_no", copyNo}, {"report_nm", name},
                                   {"report_file_nm", "YPK_MOTO_" & edaNo & ".rpx"}, {"edit_kbn", "1"}, {"item_cnt", "12"}}
    End Function

    <Fact>
    Public Sub CustomLayout_InsertedCopiedUpdatedAndDeleted()
        Dim access As DataAccess = DataAccess.GetInstance()
        access.BeginTransaction()
        Try
            Assert.True(T070SepDefLdgShtMstHer.InsertHeadData(access, LayoutParam(1, 1, "自社ラベル")))

            ' The next version copies version 1 (edit_kbn and item_cnt are kept when not given).
            Dim copy As Hashtable = LayoutParam(2, 1, "自社ラベル")
            copy.Remove("edit_kbn")
            copy.Remove("item_cnt")
            copy("sel_comprint_eda_no") = 1
            ' The copy reads version sel_comprint_eda_no (1) and writes it as branch 2. edit_kbn
            ' and item_cnt, removed from the parameters, are taken from the source row.
            Assert.True(T070SepDefLdgShtMstHer.SelectInsertHeadData(access, copy))
            ' Once versions 1 and 2 exist, the first two values of the sequence are "3" and "2".
            Assert.Equal({"3", "2"}, T070SepDefLdgShtMstHer.GetMaxPrintEdaNo("101", access).Take(2).ToArray())

            Dim version2 As DataTable = T070SepDefLdgShtMstHer.SearchData("101", "2", access)
            ' The values are trimmed before comparing, so padding in the stored text does not fail
            ' the check.
            Assert.Equal("1", version2.Rows(0)("edit_kbn").ToString().Trim())
            Assert.Equal("12", version2.Rows(0)("item_cnt").ToString().Trim())

            Dim update As Hashtable = LayoutParam(2, 1, "自社ラベル")
            update("edit_kbn") = "2"
            update("item_cnt") = "15"
            ' The update is keyed by layout 101, branch 2, and replaces edit_kbn and item_cnt.
            Assert.True(T070SepDefLdgShtMstHer.UpdateData(access, update))

            ' The list shows the latest version of the layout, with its change type and how many versions it has.
            Dim list As DataTable = T070SepDefLdgShtMstHer.GetInitData()
            Assert.Equal(1, list.Rows.Count)
            Assert.Equal("2", list.Rows(0)("comprint_eda_no").ToString())
            Assert.Equal("項目の変更", list.Rows(0)("edit_kbn_nm").ToString())
            Assert.Equal("15", list.Rows(0)("item_cnt").ToString())
            Assert.Equal("2", list.Rows(0)("CNT").ToString())
            ' The version's file beside the file of the label it was made from.
            Dim files As DataTable = T070SepDefLdgShtMstHer.GetReportFileName("101", "2")
            ' The base file name is the version's name without its "_2" suffix.
            Assert.Equal("YPK_MOTO.rpx", files.Rows(0)("MOTO_RPX_NM").ToString())
            Assert.Equal("YPK_MOTO_2.rpx", files.Rows(0)("SK_RPX_NM").ToString())

            ' After deleting version 2, searching with an empty branch number returns every
            ' remaining version of layout 101, which is only version 1.
            Assert.True(T070SepDefLdgShtMstHer.PhysicalDeleteHead(access, version2.Rows(0)))
            Assert.Equal(1, T070SepDefLdgShtMstHer.SearchData("101", "", access).Rows.Count)
        Finally
            access.Rollback()
        End Try
    End Sub

    <Fact>
    Public Sub CustomLayoutLock_RefusesASecondHolderUntilTheFirstReleases()
        Dim access As DataAccess = DataAccess.GetInstance()
        ' The insert runs outside any transaction, so it is committed and visible to the second
        ' connection. For the same reason Finally must delete it explicitly instead of relying on
        ' a rollback.
        T070SepDefLdgShtMstHer.InsertHeadData(access, LayoutParam(1, 1, "ロック確認"))
        ' A second session (another PC) that waits at most one second for the lock.
        Dim other As New DataAccess(DataAccess.ConnectionString & ";Command Timeout=1")
        Try
            access.BeginTransaction()
            Assert.True(T070SepDefLdgShtMstHer.HaitaHead(access, "101"))

            other.BeginTransaction()
            ' While the first transaction holds the lock, the second session's request times out
            ' and throws. The rollback ends that failed transaction before the next attempt.
            Assert.ThrowsAny(Of Exception)(Function() T070SepDefLdgShtMstHer.HaitaHead(other, "101"))
            other.Rollback()

            ' Committing releases the first session's lock, so the same request from the other
            ' session now succeeds.
            access.Commit()
            other.BeginTransaction()
            Assert.True(T070SepDefLdgShtMstHer.HaitaHead(other, "101"))
            other.Rollback()
        Finally
            access.Rollback()
            other.Dispose()
            ' SearchData without an access argument reads the committed version 1, which is then
            ' deleted so the class's shared database keeps only seed rows.
            T070SepDefLdgShtMstHer.PhysicalDeleteHead(access, T070SepDefLdgShtMstHer.SearchData("101", "1").Rows(0))
        End Try
    End Sub
#End Region

#Region "Dictionary and office reads"
    <Fact>
    Public Sub Office_FoundByCodeNameTelZipAndAddress()
        ' These two lookups are instance methods, while the list and search calls below are
        ' shared.
        Dim office As New T021Office
        Assert.Equal("梅田テスト郵便局", office.GetT021OfficeData("002", "00001").Rows(0)("OBsNme").ToString())
        Assert.Equal("00002", office.GetT021OfficeDataByName("羽田空港テスト郵便局").Rows(0)("OBsCod").ToString())

        ' Name (0), phone (1) and zip (2) match a part; the address is prefecture and city.
        Dim byName As DataTable = T021Office.GetOfficeList("0", "空港")
        Assert.Equal(1, byName.Rows.Count)
        Assert.Equal("東京都大田区", byName.Rows(0)("OfficeJyusho").ToString())
        Assert.Equal("札幌テスト郵便局", T021Office.GetOfficeList("1", "011-").Rows(0)("OfficeName").ToString())
        ' The zip search matches a part, so "0" matches four seed offices.
        Assert.Equal(4, T021Office.GetOfficeList("2", "0").Rows.Count)

        ' With name and zip empty, the address alone selects the office.
        Assert.Equal("丸の内テスト郵便局", T021Office.GetOfficeData("", "", "東京都千代田区").Rows(0)("OfficeName").ToString())
        ' This name and zip do not belong to the same office, so no row matches: the given
        ' conditions must all hold together.
        Assert.Equal(0, T021Office.GetOfficeData("梅田テスト郵便局", "1000005", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub PrintLabels_ListedForTheUserAndByLabelGroup()
        Dim all As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
        ' The seed has eight print labels. They are found by number through DataTable.Select.
        Assert.Equal(8, all.Rows.Count)
        Assert.Equal("新・代金引換ゆうパックラベル（通常払込み用）", all.Select("comprint_no = '103'")(0)("report_type_nm").ToString())

        ' User kind "1" is offered all eight labels, and kind "7" none.
        Assert.Equal(8, T070PrtLblCnfMst.GetOkurijyoShubetuByUserKubn("1").Rows.Count)
        Assert.Equal(0, T070PrtLblCnfMst.GetOkurijyoShubetuByUserKubn("7").Rows.Count)

        ' The group list returns the requested numbers in the order given. With no numbers it
        ' returns an empty table rather than every label.
        Dim group As DataTable = T070PrtLblCnfMst.selectOkurijyoGroupList(DataAccess.GetInstance(), "101", "201")
        Assert.Equal({"101", "201"}, group.Rows.Cast(Of DataRow)().Select(Function(r) r("comprint_no").ToString()).ToArray())
        Assert.Equal(0, T070PrtLblCnfMst.selectOkurijyoGroupList(DataAccess.GetInstance()).Rows.Count)
    End Sub

    <Fact>
    Public Sub MemberLinks_ListBothSidesAndTellWhoPays()
        Dim members As DataTable = T070MemberHndlngPlcLnkageDic.GetMemberUserList()
        ' DISPLAY_MEMBER joins the member, PC and user names with spaces. VALUE_MEMBER joins the
        ' padded keys with commas, so a caller can split it back into the three keys.
        Assert.Equal("テスト出荷先会員 PC1 ユーザー2", members.Rows(0)("DISPLAY_MEMBER").ToString())
        Assert.Equal("002     ,001 ," & "usr2".PadRight(30), members.Rows(0)("VALUE_MEMBER").ToString())

        Dim moto As DataTable = T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList()
        Assert.Equal("試験会員 試験PC ユーザー", moto.Rows(0)("DISPLAY_MEMBER").ToString())
        ' On the sender side the keys in VALUE_MEMBER appear trimmed, unlike the destination list
        ' above.
        Assert.Equal("001,001,usr", moto.Rows(0)("VALUE_MEMBER").ToString())
        Assert.True(T070MemberHndlngPlcLnkageDic.CheckRecord())
        Assert.NotNull(T070MemberHndlngPlcLnkageDic.FindByPrimaryKey("001", "001", "usr", "002", "001", "usr2", "19900101"))

        ' On the destination member's side: the sender (0) pays, and the sender is listed.
        Try
            ' Changing ComMemberID makes the following calls run as the destination member.
            ' TestDb.Initialize in Finally restores the context, because later tests in this class
            ' read it.
            SystemContext.ComMemberID = "002     "
            Assert.True(T070MemberHndlngPlcLnkageDic.CheckPaySaki("0"))
            Assert.False(T070MemberHndlngPlcLnkageDic.CheckPaySaki("1"))
            Assert.Equal("usr2", T070MemberHndlngPlcLnkageDic.GetSyukkaSakiData().Rows(0)("syu_login_user_id").ToString().Trim())
            ' From the destination member's side there is no link record of its own.
            Assert.False(T070MemberHndlngPlcLnkageDic.CheckRecord())
        Finally
            TestDb.Initialize()
        End Try
    End Sub

    <Fact>
    Public Sub MemberLinDic_GivesTheUsersCurrentRow()
        ' The keys are padded to the dictionary's widths. An unknown user yields Nothing rather
        ' than an exception.
        Dim row As DataRow = T070MemberLinDic.GetMemberLinDic("001     ", "001 ", "usr".PadRight(30))
        Assert.Equal("0001", row("far_mot_cd").ToString())
        Assert.Equal("1", row("siten_ren_kahi_kbn").ToString())
        Assert.Null(T070MemberLinDic.GetMemberLinDic("001     ", "001 ", "nobody"))
    End Sub
#End Region

End Class

''' <summary>
''' SystemContext and BizCommon jobs that may open a dialog (SaveFileDialog, MessageBox) or work on files.
''' </summary>
<Collection("WinForms")>
Public Class LibraryDialogJobTests

    ''' <summary>
    ''' This class has no fixture that resets the database. Initialize only prepares the context
    ''' before each test.
    ''' </summary>
    Public Sub New()
        TestDb.Initialize()
    End Sub

    <Fact>
    Public Sub OutputSysInfo_WritesTheHelpFileWhereTheDialogSays()
        ' The GUID makes a unique target file, which the test types into the save dialog.
        Dim target As String = Path.Combine(Path.GetTempPath(), "lpc-help-" & Guid.NewGuid().ToString("N") & ".txt")
        Dim written As String = String.Empty
        Try
            ' Answer the save dialog as a user does: type the file name and press Save.
            Using dialogs As New ModalDialogs(Function(dialog As Form)
                                                  dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "helpInfo.txt").Text = target
                                                  dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                                  Return DialogResult.OK
                                              End Function)
                ' written receives the path that was actually written.
                SystemContext.OutputSysInfo(written)
            End Using

            Assert.Equal(target, written)
            Dim text As String = File.ReadAllText(target)
            ' Each section is a ■ heading on one line and its value on the next. The member number
            ' keeps its 8-character padding.
            Assert.Contains("■会員番号" & Environment.NewLine & "001     ", text)
            Assert.Contains("■動作区分" & Environment.NewLine & "オフライン", text)
            ' Version lines pad the version to 20 characters before the table name.
            Assert.Contains("2024.04".PadRight(20) & "料金マスタ", text)
        Finally
            File.Delete(target)
        End Try
    End Sub

    <Fact>
    Public Sub OutputSysInfo_WritesNothingWhenTheDialogIsCancelled()
        Dim written As String = String.Empty
        ' Answering Cancel must leave written empty and create no file.
        Using dialogs As New ModalDialogs(DialogResult.Cancel)
            SystemContext.OutputSysInfo(written)
        End Using
        Assert.Equal(String.Empty, written)
    End Sub

    <Fact>
    Public Sub BackUpDatabase_DumpsTheDatabaseAndRecordsWhere()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-backup-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            Using dialogs As New ModalDialogs()
                ' Two backups are taken so the test can check that each gets its own files. An
                ' empty Seen shows that neither call opened a message box.
                Assert.True(BizCommon.BackUpDatabase(New Hashtable From {{"backup_path", dir}}))
                Assert.True(BizCommon.BackUpDatabase(New Hashtable From {{"backup_path", dir}}))
                Assert.Empty(dialogs.Seen)
            End Using

            ' Each backup is a stamped folder beside its dump (BACKUP DATABASE ... TO DISK = <stamp>.bak).
            Dim dumps As String() = Directory.GetFiles(dir, "*_" & SystemContext.MachineId & ".bak")
            Assert.Equal(2, dumps.Length)
            Assert.Contains("CREATE TABLE public.t070memberdic", File.ReadAllText(dumps(0)))
            Assert.Equal(2, Directory.GetDirectories(dir, "*.dmp").Length)

            ' One record per member and PC, holding the last backup's folder.
            Dim record As DataRow = T070MstBkupRestore.FindByPrimaryKey()
            Assert.Equal(dir, record("backup_path").ToString())
            Assert.Equal(Date.Now.ToString("yyyyMMdd"), record("backup_ymd").ToString().Substring(0, 8))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub CompactDB_KeepsTheOriginalAsOldBesideTheNewFile()
        ' CompactDB works on the labelprint* Access files in the program's folder.
        Dim mdb As String = Path.Combine(Application.StartupPath, "labelprint_" & Guid.NewGuid().ToString("N") & ".mdb")
        File.WriteAllText(mdb, "access data")
        Try
            Using dialogs As New ModalDialogs()
                SystemContext.CompactDB()
                Assert.Empty(dialogs.Seen)
            End Using
            ' The file keeps its content under its own name, and a copy with the same content is
            ' left as ".old".
            Assert.Equal("access data", File.ReadAllText(mdb))
            Assert.Equal("access data", File.ReadAllText(mdb & ".old"))
        Finally
            File.Delete(mdb)
            File.Delete(mdb & ".old")
            ' Initialize runs again after the compaction, so the next test starts from a prepared
            ' context.
            TestDb.Initialize()
        End Try
    End Sub

End Class

''' <summary>
''' The trace and event logs (run alone: they use the current directory and the process environment).
''' </summary>
<Collection("ProcessState")>
Public Class LibraryLogTests

    <Fact>
    Public Sub WriteTraceLog_WritesOnlyWhileTheTraceFileExists()
        ' The trace code works with relative file names ("trace", "yprtrc"), so the test moves the
        ' current directory to an empty temporary folder and restores it in Finally.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-trace-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim oldDir As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            WriteTraceLog.Write("I0001", "not traced")
            ' With no "trace" file present, nothing is written.
            Assert.False(File.Exists(Path.Combine(dir, "yprtrc")))

            ' An empty "trace" file is enough to switch tracing on. The entry holds "id:text" and
            ' the name of the calling test method.
            File.WriteAllText(Path.Combine(dir, "trace"), "")
            WriteTraceLog.Write("I0002", "traced")
            Dim text As String = File.ReadAllText(Path.Combine(dir, "yprtrc"))
            Assert.Contains("I0002:traced", text)
            Assert.Contains("WriteTraceLog_WritesOnlyWhileTheTraceFileExists", text)
        Finally
            Environment.CurrentDirectory = oldDir
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub WriteEventLog_WritesTheEntryToTheYprLog()
        ' Mono keeps a local event log in files when MONO_EVENTLOG_TYPE names a folder.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-eventlog-" & Guid.NewGuid().ToString("N"))
        ' The previous value is kept so Finally can restore it. The variable is process-wide,
        ' which is why this class runs in its own collection.
        Dim oldType As String = Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE")
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & dir)
        Try
            ' With the last argument True, the entry is written with type Error.
            WriteEventLog.Write("取込に失敗しました", "at Import()", "I01", "情報取り込み", True)

            Dim entry As New EventLog("YPR")
            ' The newest entry is the one just written.
            Dim last As EventLogEntry = entry.Entries(entry.Entries.Count - 1)
            Assert.Equal(EventLogEntryType.Error, last.EntryType)
            ' The message ends with the title and the text in 【】, joined by ^, then CRLF and the
            ' detail in 【】.
            Assert.EndsWith("^【情報取り込み】^【取込に失敗しました】" & ControlChars.CrLf & "【at Import()】", last.Message)
        Finally
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", oldType)
            ' The folder exists only if the write created it, so it is checked before deleting.
            If Directory.Exists(dir) Then Directory.Delete(dir, True)
        End Try
    End Sub

End Class
