Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Tests that change process-wide state (the current directory, the address engine) run alone.
''' </summary>
<CollectionDefinition("ProcessState", DisableParallelization:=True)>
Public Class ProcessStateCollection
End Class

''' <summary>
''' The library's utilities: messages, byte lengths, tax, input checks, the phone book and WMI.
''' </summary>
Public Class UtilityTests

    <Fact>
    Public Sub GetMessage_FillsEachParameterInItsPlace()
        ' The two parameters land in the message in the order they are given.
        Assert.Equal("郵便番号の都道府県と住所の都道府県が一致しません。",
                     MessageManger.GetMessage("E0742019064", "郵便番号の都道府県", "住所の都道府県"))
    End Sub

    <Fact>
    Public Sub GetMessage_DropsAMissingParameterWithItsParticle()
        ' BizCommon.BackUpDatabase asks for E0742019013 without its parameter.
        Assert.Equal("保存に失敗しました。", MessageManger.GetMessage("E0742019013"))
    End Sub

    <Fact>
    Public Sub LpcLengthB_CountsFullWidthAsTwoBytesAndHalfWidthAsOne()
        ' Each of the three full-width kanji counts 2 bytes. The half-width katakana, letter,
        ' digit and hyphen count 1 each, so 6 + 4 = 10.
        Assert.Equal(10, Core.LpcLengthB("東京都ｱA1-"))
    End Sub

    <Fact>
    Public Sub SubstringB_SplitsByBytesWithoutLosingACharacterOnABoundary()
        ' Code page 932 takes one byte for each of "a" and "b" and two bytes for each kanji, so
        ' "ab東京" is 6 bytes.
        Dim sb As New LpcStringBuilder(Encoding.GetEncoding(932))
        sb.Append("ab東京")

        ' Bytes 0 to 2 would end inside "東", which occupies bytes 2 and 3. The half character is
        ' dropped, so only "ab" comes back.
        Assert.Equal("ab", sb.substringB(0, 3))
        ' Starting at byte 3, the second byte of "東", still returns the whole "東" followed by "京",
        ' so no character is lost at the boundary.
        Assert.Equal("東京", sb.substringB(3, 3))
    End Sub

    <Theory>
    <InlineData(1010, "0", 91)>
    <InlineData(1010, "1", 92)>
    <InlineData(1005, "2", 92)>
    Public Sub In_Tax_Calc_RoundsTheIncludedTaxByTheCalculationKind(amount As Integer, kind As String, expected As Integer)
        ' The tax included in 1010 at 10% is 1010 × 10 / 110 ≈ 91.8, so kind "0" gives 91 and kind
        ' "1" gives 92. The tax included in 1005 is ≈ 91.4, and kind "2" gives 92.
        Assert.Equal(CDec(expected), Core.In_Tax_Calc(amount, 10D, kind))
    End Sub

    <Theory>
    <InlineData("AB-12 /x", True)>
    <InlineData("ＡＢ12", False)>
    Public Sub IsDigitOrLetterOrSymbolOrHalfSpace_AcceptsOnlyHalfWidthText(value As String, expected As Boolean)
        ' Half-width letters, digits, symbols and spaces pass. Full-width letters fail the whole
        ' value even when half-width digits follow them.
        Assert.Equal(expected, Validator.IsDigitOrLetterOrSymbolOrHalfSpace(value))
    End Sub

End Class

''' <summary>
''' The error log and the address engine (run alone: they use the current directory and the engine's state).
''' </summary>
<Collection("ProcessState")>
Public Class UtilityProcessStateTests

    <Fact>
    Public Sub WriteErrLog_AppendsTheExceptionAndRotatesAtOneMegabyte()
        ' WriteErrLog.Write writes to files named yprdat in the current directory. The test
        ' therefore moves the current directory into a fresh temp folder and restores it and
        ' deletes the folder in Finally.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lpc-errlog-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim oldDir As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            WriteErrLog.Write(New InvalidOperationException("first failure"), False)
            Assert.Contains("Message         :first failure", File.ReadAllText(Path.Combine(dir, "yprdat")))

            ' Fill the log up to the limit: the next entry moves it to yprdat2 and starts a new yprdat.
            File.AppendAllText(Path.Combine(dir, "yprdat"), New String("x"c, 1024 * 1024))
            ' This write finds yprdat over the limit, so the first entry ends up only in yprdat2
            ' and the new yprdat holds only the second entry.
            WriteErrLog.Write(New InvalidOperationException("second failure"), False)

            Dim current As String = File.ReadAllText(Path.Combine(dir, "yprdat"))
            Dim previous As String = File.ReadAllText(Path.Combine(dir, "yprdat2"))
            Assert.Contains("second failure", current)
            Assert.DoesNotContain("first failure", current)
            Assert.Contains("first failure", previous)
            Assert.DoesNotContain("second failure", previous)
        Finally
            Environment.CurrentDirectory = oldDir
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub SearchJisBridge_GetJis_FindsTheJisCodeOfAnAddress()
        ' The init call answers 0 on success. FinJis in Finally ends the session even when the
        ' lookup assertion fails.
        Assert.Equal(0L, SearchJisBridge.ShrJIS_InitJis())
        Try
            Dim jis As String = String.Empty
            SearchJisBridge.ShrJIS_GetJis("", "東京都千代田区", "千代田１－１", "", jis)
            Assert.Equal("13101001000", jis)
        Finally
            SearchJisBridge.ShrJIS_FinJis()
        End Try
    End Sub

    <Fact>
    Public Sub SearchJisBridge_GetZip_FindsTheZipOfAnAddressWithoutItsPrefecture()
        ' The zip lookup has two teardown calls, FinZip and then EndZip, both run in Finally
        ' whatever the outcome.
        Assert.Equal(0L, SearchJisBridge.ShrJIS_InitZip())
        Try
            Dim zip As String = String.Empty
            ' The address begins with the city, without its prefecture, and the zip is still
            ' found.
            SearchJisBridge.ShrJIS_GetZip("", "大阪市北区", "梅田1-1", "", zip)
            Assert.Equal("5300001", zip)
        Finally
            SearchJisBridge.ShrJIS_FinZip()
            SearchJisBridge.ShrJIS_EndZip()
        End Try
    End Sub

End Class
