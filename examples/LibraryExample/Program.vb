Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
'''     共有ライブラリ（Z01I01V）を呼び出し元として使う例。住所と代金引換金額を受け取り、
'''     郵便番号・JIS コード・担当郵便局、代引の区分と金額の確認、QR コードの値、採番、パスワード付き ZIP を出す。
''' </summary>
''' <example>LibraryExample 東京都千代田区 丸の内１－１ 12000 secret</example>
Module Program

    ''' <summary>
    ''' Returns 2 for a usage error, 1 when initialisation fails and 0 when the run completes.
    ''' </summary>
    Function Main(ByVal args As String()) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: LibraryExample <住所1> <住所2> <代金引換金額> [ZIP のパスワード]")
            Return 2
        End If
        Dim address1 As String = args(0)
        Dim address2 As String = args(1)
        ' A non-numeric amount makes Integer.Parse throw FormatException rather than returning an
        ' exit code.
        Dim amount As Integer = Integer.Parse(args(2))
        Dim password As String = If(args.Length > 3, args(3), String.Empty)

        ' 設定（Configuration\Settings.XML）を読んでデータベースに接続し、シードの会員・PC・グループ・ユーザーで使う
        If Not SystemContext.Initialize() Then Return 1
        ' The IDs are given already padded with trailing spaces to 8, 4, 30 and 30 characters.
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "
        SystemContext.LoginGroupID = "001".PadRight(30)
        SystemContext.LoginUserID = "usr".PadRight(30)

        ' 住所 → 郵便番号・JIS コード（住所検索エンジン）
        Dim zip As String = String.Empty
        Dim jis As String = String.Empty
        ' The postal-code lookup and the JIS lookup each run their own Init, Get, Fin, End
        ' sequence. The results are written back into zip and jis through the reference arguments.
        SearchJisBridge.ShrJIS_InitZip()
        SearchJisBridge.ShrJIS_GetZip("", address1, address2, "", zip)
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_EndZip()
        SearchJisBridge.ShrJIS_InitJis()
        SearchJisBridge.ShrJIS_GetJis("", address1, address2, "", jis)
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndJis()
        Console.WriteLine("住所        : {0} {1}", address1, address2)
        Console.WriteLine("郵便番号    : {0}  JIS コード: {1}", zip, jis)

        ' 郵便番号の担当郵便局
        Dim zone As DataTable = T021PostalZone.GetChrgCod(zip)
        If zone.Rows.Count > 0 Then
            Dim office As DataTable = New T021Office().GetT021OfficeData(zone.Rows(0)("InChrgCorCod").ToString(), zone.Rows(0)("InChrgOBsCod").ToString())
            Console.WriteLine("担当郵便局  : {0}", office.Rows(0)("OBsNme"))
        Else
            Console.WriteLine("担当郵便局  : (なし)")
        End If

        ' ゆうパック（金額があれば代引）の代引区分と、代金引換金額の上限の確認
        Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        data.Head.com_member_id = SystemContext.ComMemberID
        data.Head.com_pc_id = SystemContext.ComPcID
        data.Head.login_user_id = SystemContext.LoginUserID
        ' yubin_sbt is set to "0" for ゆうパック. The COD flag is set whenever an amount above zero was
        ' given.
        data.Head.yubin_sbt = "0"
        data.Head.daibiki_sbt = If(amount > 0, "1", "0")
        Dim product As DataRow = Nothing
        Dim memberFar As DataTable = Nothing
        Dim matome As String = String.Empty
        Dim labelProduct As String = String.Empty
        ' product, memberFar and matome are filled through reference arguments. matome stays empty
        ' when the lookup fails, and is still passed to the amount check below.
        If BizCommon.GetDaibikiKbnStandard(data, product, memberFar, matome) Then
            labelProduct = product("label_print_shohin_cd").ToString()
            Console.WriteLine("代引区分    : ラベル印字商品 {0}  まとめ区分 {1}", labelProduct, matome)
        Else
            Console.WriteLine("代引区分    : (会員の辞書に無い)")
        End If
        Dim message As String = String.Empty
        ' Prints OK when the check passes, and otherwise the message that CheckShinadai wrote
        ' back.
        Console.WriteLine("代金引換金額: {0:#,0} 円 {1}", amount, If(BizCommon.CheckShinadai(matome, False, "1", "1", False, amount, message), "OK", message))

        ' QR コードの値（顧客・引受）
        Console.WriteLine("顧客 QR     : {0}", QRCodeValueBuilder.CreateKokyakuQRValue(New Dictionary(Of String, Object) From {{"label_print_shohin_cd", labelProduct}}))
        ' Every QR value is passed as a string, including the COD amount.
        Dim hikiuke As New Dictionary(Of String, Object) From {
            {"kokyaku_zip", zip}, {"daibiki_sbt", data.Head.daibiki_sbt}, {"daibiki_matome_kbn", matome},
            {"daibiki_shinadai_kingaku", amount.ToString()}, {"kakitome_security_sbt", "0"}, {"horei_sbt", "0"}, {"over_25kg_kbn", "0"}}
        Console.WriteLine("引受 QR     : {0}", QRCodeValueBuilder.CreateHikiukeQRValue(hikiuke))

        ' 採番（管理番号）
        Console.WriteLine("管理番号    : {0}", T070Numbering.GetNo(T070Numbering.KANRI_NO))

        ' 住所をパスワード付き ZIP にして戻す
        Dim zipFile As String = Path.Combine(Path.GetTempPath(), "LibraryExample-address.zip")
        ' Writes the combined address as the single entry address.txt, protected by the given
        ' password, which may be empty.
        ZipUtility.ZipFile(address1 & address2, zipFile, "address.txt", 9, password)
        Dim bytes As Byte() = ZipUtility.UnZip(zipFile, password).ToArray()
        ' Skips the first two bytes of the extracted entry and decodes the rest as UTF-16.
        Dim back As String = Encoding.Unicode.GetString(bytes, 2, bytes.Length - 2)
        Console.WriteLine("ZIP         : {0}（{1} バイト）→ {2}", zipFile, New FileInfo(zipFile).Length, back)
        ' The temporary archive is removed only when every step before it succeeds, because an
        ' exception leaves it behind.
        File.Delete(zipFile)

        Return 0
    End Function

End Module
