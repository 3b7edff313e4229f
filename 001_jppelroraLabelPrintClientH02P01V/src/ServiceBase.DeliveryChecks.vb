' Shared checks and lookups used by the entry forms: they resolve a hold post office against
' T021Office and push the result into the entry control, fetch sorting data by postal code,
' compute a planned arrival date from T021DeliveryDays, validate date ranges, and derive freight
' and COD codes. Both KyokudomeInputCheck overloads call isAvailableKyokudomeValue and, on
' success, the control's updateShiwakeInformation. The two shorter calculateSoutatsuDate overloads
' normalize a DataTable row or a T070DpcPlnTrxData header and hand off to the fourteen-argument
' core. CalculateUnchin completes the form's identity fields from SystemContext and uses
' CheckUnchinKahi to choose between the normal and NG calculator. Most methods with ByRef outputs
' work on local copies and assign all outputs in one step at the end.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports Byd.Connection
Imports System.Text

Partial Public Class ServiceBase
    ''' <summary>
    ''' 局留め支店名と郵便番号と住所の有効性を検証します.
    ''' </summary>
    ''' <param name="shitenName">局留め郵便局名(必須)</param>
    ''' <param name="postalCode">郵便番号(省略可能：既定値はString.Empty)</param>
    ''' <param name="address">住所(省略可能：既定値はString.Empty)</param>
    ''' <returns>検証結果．有効であればTrue, 無効であればFalse</returns>
    Friend Shared Function isAvailableKyokudomeValue(ByRef shitenName As String, ByRef postalCode As String, ByRef address As String, ByRef reason As KyokudomeSelectResult) As Boolean
        ' Works on trimmed local copies and writes all four ByRef arguments back only at the end,
        ' so if a lookup throws, the caller's values stay as passed in. On an empty or non-unique
        ' result the caller gets the trimmed inputs back; on a unique hit all three strings are
        ' replaced by the stored office values.
        Dim result As Boolean = False
        Dim tempReason As KyokudomeSelectResult = reason
        Dim tempShitenName As String = shitenName
        Dim tempPostCode As String = postalCode
        Dim tempAddress As String = address

        ' Trimming is skipped for Nothing so that the IsNullOrEmpty tests below treat Nothing and
        ' blank alike; a whitespace-only value trims to empty and counts as not entered.
        If tempShitenName IsNot Nothing Then
            tempShitenName = tempShitenName.Trim()
        End If

        If tempPostCode IsNot Nothing Then
            tempPostCode = tempPostCode.Trim()
        End If

        If tempAddress IsNot Nothing Then
            tempAddress = address.Trim()
        End If

        Dim tempTable As System.Data.DataTable = Nothing
        ' Only three input combinations query the table: all three filled, name alone, or postal
        ' code and address without a name (the empty name is then passed as is). Any other mix,
        ' e.g. name plus postal code with an empty address, leaves tempTable as Nothing and ends
        ' as NoData.
        If Not String.IsNullOrEmpty(tempShitenName) AndAlso Not String.IsNullOrEmpty(tempPostCode) AndAlso Not String.IsNullOrEmpty(tempAddress) Then       '3項目すべて入力されたら
            tempTable = T021Office.GetOfficeData(tempShitenName, tempPostCode, tempAddress)         '3項目すべて含む条件検索を行う.
            ' A full-match miss is retried with the name alone, so a name stored with a different
            ' postal code or address can still resolve when it identifies exactly one office.
            If tempTable.Rows.Count <= 0 Then
                tempTable = T021Office.GetOfficeData(tempShitenName, String.Empty, String.Empty)    '1件もない場合, 局留め支店名のみによる検索を行う
            End If
        ElseIf Not String.IsNullOrEmpty(tempShitenName) AndAlso String.IsNullOrEmpty(tempPostCode) AndAlso String.IsNullOrEmpty(tempAddress) Then '局留め支店名のみしか入力されていなければ,
            ' Here tempPostCode and tempAddress are already empty, so this is the same name-only
            ' query as the fallback above.
            tempTable = T021Office.GetOfficeData(tempShitenName, tempPostCode, tempAddress)         '局留め支店名のみによる検索を行う.
        ElseIf String.IsNullOrEmpty(tempShitenName) AndAlso Not String.IsNullOrEmpty(tempPostCode) AndAlso Not String.IsNullOrEmpty(tempAddress) Then   '入力されていない項目があれば
            tempTable = T021Office.GetOfficeData(tempShitenName, tempPostCode, tempAddress)         '入力されていない項目の空文字列による検索を行う.
        End If

        ' Only exactly one row counts as success; zero rows, or no query at all, gives NoData and
        ' two or more gives TooManyData, with result left False in both.
        If tempTable Is Nothing OrElse tempTable.Rows.Count <= 0 Then
            tempReason = KyokudomeSelectResult.NoData
        ElseIf tempTable.Rows.Count = 1 Then
            result = True
            ' The OfficeName, OfficeZip and OfficeJyusho columns of the single row replace the
            ' inputs, trimmed, so callers display the stored spelling rather than what was typed.
            tempShitenName = tempTable.Rows(0)("OfficeName").ToString().Trim()
            tempPostCode = tempTable.Rows(0)("OfficeZip").ToString().Trim()
            tempAddress = tempTable.Rows(0)("OfficeJyusho").ToString().Trim()
            tempReason = KyokudomeSelectResult.Success
        ElseIf tempTable.Rows.Count > 1 Then
            tempReason = KyokudomeSelectResult.TooManyData
        End If

        shitenName = tempShitenName
        postalCode = tempPostCode
        address = tempAddress
        reason = tempReason
        Return result
    End Function

    ''' <summary>
    ''' 郵便番号から仕分け情報を取得します.
    ''' </summary>
    Friend Shared Sub selectShiwakeInformation(ByVal postalcode As String, ByRef shiwakeNo As String, ByRef haitenCode As String, ByRef haitenName As String, ByRef jiscode As String)
        ' Every output is either taken from the first matching row or set to String.Empty, so
        ' incoming values never survive; all four are written back together at the end.
        Dim tempShiwakeNo As String = shiwakeNo
        Dim tempHaitenCode As String = haitenCode
        Dim tempHaitenName As String = haitenName
        Dim tempJiscode As String = jiscode
        ' Nothing is turned into String.Empty so FindByPrimaryKey always receives a string.
        If String.IsNullOrEmpty(postalcode) Then
            postalcode = String.Empty
        End If

        Dim table As System.Data.DataTable = Z01I01V01.T021SortNo.FindByPrimaryKey(postalcode)
        ' Only the first row is read when several come back. The sorting number is the plain
        ' concatenation of three columns, e.g. "01", "23" and "4" give "01234", with no separator
        ' or padding added.
        If table.Rows.Count > 0 Then
            tempHaitenName = table.Rows(0)("OfficeName").ToString()
            tempShiwakeNo = table.Rows(0)("SrtNumTmnNum").ToString() & _
                            table.Rows(0)("SrtNumDlvStoNum").ToString() & _
                            table.Rows(0)("SrtNumDlvStoSrt").ToString()
            tempHaitenCode = table.Rows(0)("DlvOBsCod").ToString()
            tempJiscode = table.Rows(0)("JISCD").ToString()

        Else
            ' No match clears every output, so sorting data from an earlier postal code does not
            ' remain.
            tempHaitenName = String.Empty
            tempShiwakeNo = String.Empty
            tempHaitenCode = String.Empty
            tempJiscode = String.Empty
        End If

        shiwakeNo = tempShiwakeNo
        haitenCode = tempHaitenCode
        haitenName = tempHaitenName
        jiscode = tempJiscode
    End Sub

    Public Overridable Sub setTodokeJisCd(ByVal jiscd As String)

    End Sub

    Public Overridable Sub setGoiraiJisCd(ByVal jiscd As String)

    End Sub

    ''' <summary>
    ''' [局留め郵便局検索]チェック処理
    ''' </summary>
    ''' <param name="ctrl">局留め郵便局検索コントロール</param>
    ''' <returns>
    ''' チェック結果
    ''' True:チェックOK
    ''' False:チェックNG
    ''' </returns>
    Friend Shared Function KyokudomeInputCheck(ByVal ctrl As ucl420107H02P01V01_Value_04, ByVal groupCheck As Boolean) As Boolean
        ' Returns True only on success; every failure path under groupCheck True shows a message
        ' box before returning False. With groupCheck True the entered office is validated here;
        ' with groupCheck False the control's own SearchKyokudomeShitenData(True) decides. On
        ' success both paths refresh the sorting information from the stored postal code.
        Dim result As Boolean = False
        If groupCheck = True Then
            ' A blank entry clears the text box, the label and the stored postal code and address
            ' together so no partial selection remains, then reports the office name as required.
            If String.IsNullOrEmpty(ctrl.txtTodoke_kyokudome_zip.Text.Trim()) = True Then
                ctrl.txtTodoke_kyokudome_zip.Text = String.Empty
                ctrl.lblTodoke_kyokudome.Text = String.Empty
                ctrl.todoke_kyokudome_zip = String.Empty
                ctrl.todoke_kyokudome_adr = String.Empty
                Dim errMessage As String = MessageManger.GetMessage("E0742019030", "局留め郵便局名")
                MessageBox.Show(errMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                ' The text of txtTodoke_kyokudome_zip is passed as the office-name argument, with
                ' the control's stored postal code and address as the other two conditions; when
                ' neither is stored yet, the search is by name alone.
                Dim zip As String = ctrl.txtTodoke_kyokudome_zip.Text
                Dim postcode As String = ctrl.todoke_kyokudome_zip
                Dim address As String = ctrl.todoke_kyokudome_adr
                Dim reason As KyokudomeSelectResult = KyokudomeSelectResult.None
                ' On success the values come back from the office table, so the text box is
                ' overwritten with the stored office name and the label shows the address in
                ' parentheses, e.g. an address A is shown as "(A)".
                If isAvailableKyokudomeValue(zip, postcode, address, reason) Then
                    ctrl.txtTodoke_kyokudome_zip.Text = zip
                    ctrl.lblTodoke_kyokudome.Text = String.Format("({0})", address)
                    ctrl.todoke_kyokudome_zip = postcode
                    ctrl.todoke_kyokudome_adr = address
                    ctrl.updateShiwakeInformation(ctrl.todoke_kyokudome_zip)
                    result = True
                Else
                    ' A failed check keeps the typed text but clears the label and the stored
                    ' postal code and address, so the next check searches by name only.
                    ctrl.lblTodoke_kyokudome.Text = String.Empty
                    ctrl.todoke_kyokudome_zip = String.Empty
                    ctrl.todoke_kyokudome_adr = String.Empty
                    Dim errorMessage As String = String.Empty
                    ' Each reason maps to its own message; a reason without a Case here leaves
                    ' errorMessage empty, and the message box is still shown.
                    Select Case reason
                        Case KyokudomeSelectResult.NoData
                            errorMessage = MessageManger.GetMessage("E0742019043", "局留め郵便局")
                        Case KyokudomeSelectResult.TooManyData
                            errorMessage = MessageManger.GetMessage("E0742019044", "入力された局留め郵便局", "検索画面")
                        Case KyokudomeSelectResult.FatalError
                            errorMessage = "予期せぬエラーが発生しました。"
                    End Select
                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Else
            If ctrl.SearchKyokudomeShitenData(True) Then
                ctrl.updateShiwakeInformation(ctrl.todoke_kyokudome_zip)
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' [局留め郵便局検索]チェック処理
    ''' </summary>
    ''' <param name="ctrl">局留め郵便局検索コントロール</param>
    ''' <returns>
    ''' チェック結果
    ''' True:チェックOK
    ''' False:チェックNG
    ''' </returns>
    Friend Shared Function KyokudomeInputCheck(ByVal ctrl As ucl420107H02P01V01_Value_04_02, ByVal groupCheck As Boolean) As Boolean
        ' Same checks, messages and control updates as the overload above, for the
        ' ucl420107H02P01V01_Value_04_02 control; the two bodies are identical, so the two screens
        ' behave the same only while both are edited together.
        Dim result As Boolean = False
        If groupCheck = True Then
            If String.IsNullOrEmpty(ctrl.txtTodoke_kyokudome_zip.Text.Trim()) = True Then
                ctrl.txtTodoke_kyokudome_zip.Text = String.Empty
                ctrl.lblTodoke_kyokudome.Text = String.Empty
                ctrl.todoke_kyokudome_zip = String.Empty
                ctrl.todoke_kyokudome_adr = String.Empty
                Dim errMessage As String = MessageManger.GetMessage("E0742019030", "局留め郵便局名")
                MessageBox.Show(errMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                Dim zip As String = ctrl.txtTodoke_kyokudome_zip.Text
                Dim postcode As String = ctrl.todoke_kyokudome_zip
                Dim address As String = ctrl.todoke_kyokudome_adr
                Dim reason As KyokudomeSelectResult = KyokudomeSelectResult.None
                If isAvailableKyokudomeValue(zip, postcode, address, reason) Then
                    ctrl.txtTodoke_kyokudome_zip.Text = zip
                    ctrl.lblTodoke_kyokudome.Text = String.Format("({0})", address)
                    ctrl.todoke_kyokudome_zip = postcode
                    ctrl.todoke_kyokudome_adr = address
                    ctrl.updateShiwakeInformation(ctrl.todoke_kyokudome_zip)
                    result = True
                Else
                    ctrl.lblTodoke_kyokudome.Text = String.Empty
                    ctrl.todoke_kyokudome_zip = String.Empty
                    ctrl.todoke_kyokudome_adr = String.Empty
                    Dim errorMessage As String = String.Empty
                    Select Case reason
                        Case KyokudomeSelectResult.NoData
                            errorMessage = MessageManger.GetMessage("E0742019043", "局留め郵便局")
                        Case KyokudomeSelectResult.TooManyData
                            errorMessage = MessageManger.GetMessage("E0742019044", "入力された局留め郵便局", "検索画面")
                        Case KyokudomeSelectResult.FatalError
                            errorMessage = "予期せぬエラーが発生しました。"
                    End Select
                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Else
            If ctrl.SearchKyokudomeShitenData(True) Then
                ctrl.updateShiwakeInformation(ctrl.todoke_kyokudome_zip)
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' 送達予定日を計算します.
    ''' </summary>
    ''' <param name="data">行データ</param>
    ''' <param name="soutatsuDate">送達予定日</param>
    ''' <param name="jikantaiText">to get jikantai value in case of success.</param>
    Friend Shared Function calculateSoutatsuDate(ByVal data As System.Data.DataTable, ByRef soutatsuDate As DateTime, ByRef jikantaiText As String) As Boolean
        Dim bikoText As String = String.Empty
        ' Only row 0 is used, here and in every column read below; further rows are ignored.
        Dim list As T070DpcPlnTrxHer.T070DpcPlnTrxData = T070DpcPlnTrxHer.CreateTransactionStructure(data, 0)
        Dim sashidashiten As String = String.Empty
        GetSashidashiten(list, sashidashiten)
        ' The value filled by GetSashidashiten is kept in bikoText and later passed as the first
        ' argument of the core overload, which is its origin postal code; when it is empty the
        ' core makes no lookup and returns False.
        If Not sashidashiten.Equals(String.Empty) Then
            bikoText = sashidashiten
        End If

        Dim todokeZip As String = String.Empty
        If data.Rows(0)("todoke_kyokudome_kbn").ToString().Equals("1") Then
            todokeZip = data.Rows(0)("todoke_kyokudome_zip").ToString().Trim()
        Else
            todokeZip = data.Rows(0)("todoke_kokyaku_zip").ToString().Trim()
        End If

        ' Blank classification values become "0" so GetDeliveryDays always receives a code; the
        ' same rule is applied to each of the six columns read below.
        Dim horeiSyubetsu As String = data.Rows(0)("horei_sbt").ToString().Trim()
        If String.IsNullOrEmpty(horeiSyubetsu) Then
            horeiSyubetsu = "0"
        End If

        Dim leisurekubun As String = data.Rows(0)("leisure_kbn").ToString().Trim()
        If String.IsNullOrEmpty(leisurekubun) Then
            leisurekubun = "0"
        End If
        Dim kukoriyo_kbn As String = data.Rows(0)("kukoriyo_kbn").ToString().Trim()
        If String.IsNullOrEmpty(kukoriyo_kbn) Then
            kukoriyo_kbn = "0"
        End If

        Dim haitatsushitei_sbt As String = data.Rows(0)("haitatsushitei_sbt").ToString().Trim()
        If String.IsNullOrEmpty(haitatsushitei_sbt) Then
            haitatsushitei_sbt = "0"
        End If

        Dim yubin_sbt As String = data.Rows(0)("yubin_sbt").ToString().Trim()
        If String.IsNullOrEmpty(yubin_sbt) Then
            yubin_sbt = "0"
        End If
        Dim kakitome_security_sbt As String = data.Rows(0)("kakitome_security_sbt").ToString().Trim()
        If String.IsNullOrEmpty(kakitome_security_sbt) Then
            kakitome_security_sbt = "0"
        End If


        ' Without a planned delivery date there is nothing to add days to, so the method returns
        ' False before calling the core, and the ByRef outputs keep their incoming values.
        If data.Rows(0)("haisoyoteidd_ymd").ToString().Trim().Equals(String.Empty) Then
            Return False
        End If

        Dim errorMessage As String = String.Empty
        Dim errorInfo As Dictionary(Of String, Boolean) = Nothing

        ' errorMessage fills the core's bikoText slot and errorInfo its error table; both are
        ' locals, so the remark text and error flags are dropped here and only the date, time-band
        ' text and result reach the caller.
        Return calculateSoutatsuDate(bikoText, todokeZip, data.Rows(0)("haisoyoteitime_kbn").ToString().Trim(), horeiSyubetsu, leisurekubun, data.Rows(0)("haisoyoteidd_ymd").ToString().Trim(), kukoriyo_kbn, haitatsushitei_sbt, yubin_sbt, kakitome_security_sbt, soutatsuDate, jikantaiText, errorMessage, errorInfo)

    End Function

    ''' <summary>
    ''' 送達予定日を求める
    ''' </summary>
    ''' <remarks>
    ''' 計算内容をCalculateSoutatsuDateに移し、
    ''' 伝票データからの呼び出しもCalculateSoutatsuDateで行うようにする
    ''' </remarks>
    Friend Shared Function calculateSoutatsuDate(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef soutatsuDate As DateTime, ByRef jikantaiText As String) As Boolean

        ' Reads the header through DBHelper.GetString, uses goirai_kokyaku_zip as the origin and
        ' picks the destination the same way as the DataTable overload. Only horei_sbt and
        ' leisure_kbn are defaulted to "0"; the other four codes are passed trimmed, even when
        ' blank.
        Dim goirai_kokyaku_zip As String = DBHelper.GetString(data.Head.goirai_kokyaku_zip).Trim()
        Dim todoke_kokyaku_zip As String = String.Empty

        Dim todoke_kyokudome_kbn_value As String = DBHelper.GetString(data.Head.todoke_kyokudome_kbn).Trim()

        ' "1" selects the hold post-office postal code, as in the DataTable overload.
        If todoke_kyokudome_kbn_value.Equals("1") Then
            todoke_kokyaku_zip = DBHelper.GetString(data.Head.todoke_kyokudome_zip).Trim()
        Else
            todoke_kokyaku_zip = DBHelper.GetString(data.Head.todoke_kokyaku_zip).Trim()
        End If

        Dim horei_sbt As String = DBHelper.GetString(data.Head.horei_sbt).Trim()
        If String.IsNullOrEmpty(horei_sbt) Then
            horei_sbt = "0"
        End If

        Dim leisure_kbn As String = DBHelper.GetString(data.Head.leisure_kbn).Trim()
        If String.IsNullOrEmpty(leisure_kbn) Then
            leisure_kbn = "0"
        End If

        ' Same early exit as the other overload when haisoyoteidd_ymd is blank.
        If DBHelper.GetString(data.Head.haisoyoteidd_ymd).Trim().Equals(String.Empty) Then
            Return False
        End If

        Dim errorMessage As String = String.Empty
        Dim errorInfo As Dictionary(Of String, Boolean) = Nothing

        Return calculateSoutatsuDate(goirai_kokyaku_zip,
            todoke_kokyaku_zip,
            DBHelper.GetString(data.Head.haisoyoteitime_kbn).Trim(),
            horei_sbt,
            leisure_kbn,
            DBHelper.GetString(data.Head.haisoyoteidd_ymd).Trim(),
            DBHelper.GetString(data.Head.kukoriyo_kbn).Trim(),
            DBHelper.GetString(data.Head.haitatsushitei_sbt).Trim(),
            DBHelper.GetString(data.Head.yubin_sbt).Trim(),
            DBHelper.GetString(data.Head.kakitome_security_sbt).Trim(),
            soutatsuDate,
            jikantaiText,
            errorMessage,
            errorInfo)

    End Function

    ''' <summary>
    ''' 送達予定日を計算します.
    ''' </summary>
    ''' <param name="fromZipCd">依頼人／集荷先郵便番号</param>
    ''' <param name="toZipCd">届け先郵便番号</param>
    ''' <param name="AmPmKbn">時間帯区分</param>
    ''' <param name="horeiSyubetsu">法令種別</param>
    ''' <param name="LeisureKubun">レジャー区分</param>
    ''' <param name="haisoYoteiDate">配達予定日</param>
    ''' <param name="soutatsuDate">送達予定日</param>
    ''' <param name="jikantaiText">到着時間帯文字列</param>
    ''' <returns>成功すればTrue,失敗すればFalse</returns>
    Friend Shared Function calculateSoutatsuDate _
                    (ByVal fromZipCd As String,
                    ByVal toZipCd As String,
                    ByVal AmPmKbn As String,
                    ByVal horeiSyubetsu As String,
                    ByVal LeisureKubun As String,
                    ByVal haisoYoteiDate As String,
                    ByVal kukoriyo_kbn As String,
                    ByVal haitatsushitei_sbt As String,
                    ByVal yubin_sbt As String,
                    ByVal kakitome_security_sbt As String,
                    ByRef soutatsuDate As DateTime,
                    ByRef jikantaiText As String,
                    ByRef bikoText As String,
                    ByRef errorInfo As Dictionary(Of String, Boolean)) As Boolean


        ' Both overloads above end here. Postal codes are stripped of hyphens and underscores,
        ' GetDeliveryDays supplies a day count, time band and remark, and the arrival date is the
        ' planned delivery date plus that count. Outputs are staged in locals, so on failure
        ' soutatsuDate, jikantaiText and bikoText come back unchanged.
        Dim result As Boolean = False
        Dim tempSoutatsuDate As DateTime = soutatsuDate
        Dim tempJikantaiText As String = jikantaiText
        Dim tempBikoText As String = bikoText
        Dim errorTable As New Dictionary(Of String, Boolean)
        ' Replace is called on both postal codes directly, so neither may be Nothing; "123-4567"
        ' and "123_4567" both become "1234567".
        fromZipCd = fromZipCd.Replace("-", String.Empty).Replace("_", String.Empty)
        toZipCd = toZipCd.Replace("-", String.Empty).Replace("_", String.Empty)
        ' If either code is empty after stripping, no lookup is made: result stays False and
        ' errorInfo comes back as an empty dictionary.
        If Not String.IsNullOrEmpty(fromZipCd) AndAlso Not String.IsNullOrEmpty(toZipCd) Then
            ' yubin_sbt "9" takes an empty branch, giving the same outcome as a missing postal
            ' code: False with no error flags.
            Select Case yubin_sbt
                Case "9"
                Case Else
                    Dim days As Integer = 0
                    Dim tempJikantai As String = String.Empty
                    Dim tempBiko As String = String.Empty
                    Dim tempErrorTable As New System.Collections.Hashtable
                    ' Unlike isAvailableShiteiDate, this call passes the delivery date, designated
                    ' date, designation class, play date and play time as empty strings.
                    result = T021DeliveryDays.GetDeliveryDays(fromZipCd, toZipCd, String.Empty, AmPmKbn, String.Empty, String.Empty, String.Empty, String.Empty, horeiSyubetsu, LeisureKubun, kukoriyo_kbn, haitatsushitei_sbt, yubin_sbt, kakitome_security_sbt, days, tempJikantai, tempBiko, tempErrorTable)
                    If result Then
                        ' ParseExact needs exactly eight digits, so a short value is left-padded
                        ' with zeros; a value that still is not a valid yyyyMMdd date throws
                        ' FormatException rather than returning False. With days = 3 the result is
                        ' the parsed date plus three calendar days, crossing month ends as
                        ' DateTime.AddDays does.
                        Dim haisoYoteiDateStr As String = haisoYoteiDate.PadLeft(8, "0"c)
                        tempSoutatsuDate = DateTime.ParseExact(haisoYoteiDateStr, "yyyyMMdd", System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.AssumeLocal).AddDays(days)
                        tempJikantaiText = tempJikantai
                        tempBikoText = tempBiko
                    End If
                    ' Both flags are copied whether or not the lookup succeeded; a key missing
                    ' from the Hashtable yields Nothing, which CBool turns into False.
                    errorTable.Add("0", CBool(tempErrorTable("0")))
                    errorTable.Add("1", CBool(tempErrorTable("1")))
            End Select
        End If
        soutatsuDate = tempSoutatsuDate
        jikantaiText = tempJikantaiText
        bikoText = tempBikoText
        errorInfo = errorTable
        Return result
    End Function

    ''' <summary>
    ''' 指定日可能かを検証します.
    ''' </summary>
    ''' <param name="fromZipCd">依頼人／集荷先郵便番号</param>
    ''' <param name="toZipCd">届け先郵便番号</param>
    ''' <param name="haisoYoteiDate">配送予定日</param>
    ''' <param name="AmPmKbn">時間帯(系はST02005から来ていたらそのまま, 手入力なら空文字)</param>
    ''' <param name="haitatsushiteiDate">配達指定()</param>
    ''' <param name="haitatsushiteiZonKubun">配達指定前区分</param>
    ''' <param name="PlayDate">プレイ日付</param>
    ''' <param name="PlayTime">配達指定前区分にてプレイ時は時刻部分</param>
    ''' <param name="horeiSyubetsu">法令種別</param>
    ''' <param name="LeisureKubun">レジャー区分</param>
    ''' <param name="kukoriyo_kbn">区訪リレー利用区分</param>
    ''' <param name="haitatsushitei_sbt">配達指定種別</param>
    ''' <param name="yubin_sbt">郵便種別</param>
    ''' <param name="kakitome_security_sbt">書留・セキュリティー種別</param>
    ''' <returns>The result of validation</returns>
    Friend Shared Function isAvailableShiteiDate _
                    (ByVal fromZipCd As String,
                    ByVal toZipCd As String,
                    ByVal haisoYoteiDate As String,
                    ByVal AmPmKbn As String,
                    ByVal haitatsushiteiDate As String,
                    ByVal haitatsushiteiZonKubun As String,
                    ByVal PlayDate As String,
                    ByVal PlayTime As String,
                    ByVal horeiSyubetsu As String,
                    ByVal LeisureKubun As String,
                    ByVal kukoriyo_kbn As String,
                    ByVal haitatsushitei_sbt As String,
                    ByVal yubin_sbt As String,
                    ByVal kakitome_security_sbt As String,
                    ByRef errorInfo As Dictionary(Of String, Boolean)) As Boolean
        ' Unlike the core date calculation, every argument goes to GetDeliveryDays unchanged, with
        ' no postal-code cleanup, and the day count, time band and remark it returns are
        ' discarded; only the success flag and the error flags are used.
        Dim result As Boolean = False
        Dim tempErrorTable As New Dictionary(Of String, Boolean)
        Dim days As Integer = 0
        Dim tempJikantai As String = String.Empty
        Dim tempBiko As String = String.Empty
        Dim tempErrors As New System.Collections.Hashtable
        result = T021DeliveryDays.GetDeliveryDays(fromZipCd, toZipCd, haisoYoteiDate, AmPmKbn, haitatsushiteiDate, haitatsushiteiZonKubun, PlayDate, PlayTime, horeiSyubetsu, LeisureKubun, kukoriyo_kbn, haitatsushitei_sbt, yubin_sbt, kakitome_security_sbt, days, tempJikantai, tempBiko, tempErrors)
        ' Flags "0" and "1" are filled only on failure, with a missing key read as False; on
        ' success errorInfo is an empty dictionary, so callers check the return value before
        ' reading keys.
        If Not result Then
            tempErrorTable.Add("0", CBool(tempErrors("0")))
            tempErrorTable.Add("1", CBool(tempErrors("1")))
        End If
        errorInfo = tempErrorTable
        Return result
    End Function

    ''' <summary>
    ''' 配達・送達日付範囲の値が有効な範囲かを判定します.
    ''' </summary>
    ''' <param name="fromdatestr">開始日付(yyyyMMdd形式の文字列)</param>
    ''' <param name="todatestr">終了日付(yyyyMMdd形式の文字列)</param>
    ''' <returns>結果．顧客コード相当値諸々の入力チェックが完了してから実行することを想定しているので特にエラーメッセージではなくTrueかFalseで大丈夫．</returns>
    Friend Shared Function isAvailableInputDateFromTo(ByVal fromdatestr As String, ByVal todatestr As String) As Boolean
        ' Passes allowEmptyValue as True, so a missing bound counts as a valid range.
        Return isAvailableInputDateFromTo(fromdatestr, todatestr, True)
    End Function

    ''' <summary>
    ''' 配達・送達日付範囲の値が有効な範囲かを判定します.
    ''' </summary>
    ''' <param name="fromdatestr">開始日付(yyyyMMdd形式の文字列)</param>
    ''' <param name="todatestr">終了日付(yyyyMMdd形式の文字列)</param>
    ''' <returns>結果．顧客コード相当値諸々の入力チェックが完了してから実行することを想定しているので特にエラーメッセージではなくTrueかFalseで大丈夫．</returns>
    Friend Shared Function isAvailableInputDateFromTo(ByVal fromdatestr As String, ByVal todatestr As String, ByVal allowEmptyValue As Boolean) As Boolean
        ' Either bound being Nothing or empty ends the check with allowEmptyValue, without parsing
        ' the other bound.
        If String.IsNullOrEmpty(fromdatestr) OrElse String.IsNullOrEmpty(todatestr) Then
            Return allowEmptyValue
        End If

        ' Slashes are removed and short values zero-padded to eight characters, so "yyyy/MM/dd"
        ' input parses like "yyyyMMdd"; a whitespace-only value becomes "00000000", which fails to
        ' parse and returns False.
        fromdatestr = fromdatestr.Trim().Replace("/", String.Empty).PadLeft(8, "0"c)
        todatestr = todatestr.Trim().Replace("/", String.Empty).PadLeft(8, "0"c)

        Dim fromdate As DateTime
        ' An unparsable bound returns False rather than throwing, so invalid text and a reversed
        ' range give the caller the same answer.
        If Not DateTime.TryParseExact(fromdatestr, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, fromdate) Then
            Return False
        End If

        Dim todate As DateTime
        If Not DateTime.TryParseExact(todatestr, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, todate) Then
            Return False
        End If

        ' Equal dates pass, since Compare returns 0 for them; only a start date after the end date
        ' fails.
        Return (DateTime.Compare(fromdate, todate) <= 0)
    End Function

    ''' <summary>
    ''' 合計運賃の計算を行います.
    ''' </summary>
    Friend Shared Function CalculateUnchin(ByVal owner As IEntryForm) As IUnchinResult
        ' Fills blank member, PC and login-user IDs from SystemContext before the parameters are
        ' built, then chooses the normal or NG calculation through CheckUnchinKahi.
        Dim formData As T070DpcPlnTrxHer.T070DpcPlnTrxData = owner.GetFormData()
        ' Each ID is replaced only when it reads as blank after trimming; an ID already present in
        ' the form data is kept.
        If Core.ReplaceNullValueAsString(formData.Head.com_member_id, "").Trim() = "" Then
            formData.Head.com_member_id = SystemContext.ComMemberID
        End If
        If Core.ReplaceNullValueAsString(formData.Head.com_pc_id, "").Trim() = "" Then
            formData.Head.com_pc_id = SystemContext.ComPcID
        End If
        If Core.ReplaceNullValueAsString(formData.Head.login_user_id, "").Trim() = "" Then
            formData.Head.login_user_id = SystemContext.LoginUserID
        End If

        ' The header handed to CreateUnchinParameter already has all three IDs filled.
        Dim params As IUnchinParameter = owner.CreateUnchinParameter(formData)

        ' This override is applied to formData after params has been created; CheckUnchinKahi
        ' below receives the same formData object.
        If Core.ReplaceNullValueAsString(formData.Head.field_yobi05, "").Trim() = "1" Then
            formData.Head.over_25kg_kbn = "2"
        End If

        ' The same parameter object is used in both branches; CheckUnchinKahi only decides which
        ' calculator entry point receives it.
        If CheckUnchinKahi(formData) Then
            Return UnchinCalculator.CalculateUnchin(params)
        Else
            Return UnchinCalculator.CalculateUnchinNG(params)
        End If
    End Function

    ''' <summary>
    ''' 運賃計算可否チェック
    ''' </summary>
    ''' <param name="data">伝票データ</param>
    ''' <returns>
    ''' 運賃計算ボタンチェック結果
    ''' True:チェックOK
    ''' False:チェックNG
    ''' </returns>
    Friend Shared Function CheckUnchinKahi(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As Boolean
        ' Success needs the COD lookup chosen by input_kbn to return True, and then either
        ' fpd_shinnsei098 in the first row of shitenCSVData filled by that lookup is "1" or
        ' input_kbn is "2" or "4". An input_kbn outside "1" to "7", or "7" with syuka_renkei_kbn
        ' other than "1" or "2", leaves shukaRenkei False and the result False.
        Dim result As Boolean = False
        Dim shukaRenkei As Boolean = False
        Dim errorNo As String = String.Empty
        Dim MstData As DataRow = Nothing
        Dim shitenCSVData As DataTable = Nothing
        Dim AllMstData As DataTable = Nothing

        ' 代引き備考チェック
        Select Case data.Head.input_kbn
            Case "1", "2", "3", "4"
                shukaRenkei = BizCommon.GetDaibikiKbnStandard(data, MstData, shitenCSVData, errorNo, BizCommon.GETKIND.Unchin)
            Case "5", "6"
                shukaRenkei = BizCommon.GetDaibikiKbnSyukka(data, MstData, shitenCSVData, errorNo, BizCommon.GETKIND.Unchin)
            Case "7" ' 出荷連携
                ' allTable is created per call and only passed to the lookups; its contents are
                ' not read afterwards.
                Dim allTable As New DataTable
                Select Case data.Head.syuka_renkei_kbn
                    Case "1"
                        shukaRenkei = BizCommon.GetDaibikiKbnShitenCyokusetsu(data, MstData, shitenCSVData, allTable, errorNo, BizCommon.GETKIND.Unchin)
                    Case "2"
                        ' SPAY-Webはここを通らないがコンパイル通すため残しておく
                        Dim tyousaTable As New DataTable
                        shukaRenkei = BizCommon.GetDaibikiKbnZenkoku(data, MstData, shitenCSVData, allTable, tyousaTable, errorNo, BizCommon.GETKIND.Unchin)
                End Select
        End Select

        If shukaRenkei = True Then
            ' For example, input_kbn "4" with a successful lookup returns True whatever the column
            ' holds, while input_kbn "1" needs the column to be "1".
            If shitenCSVData.Rows(0)("fpd_shinnsei098").ToString() = "1" OrElse _
               data.Head.input_kbn = "2" OrElse _
               data.Head.input_kbn = "4" Then
                result = True
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' 代引関連の情報を取得します.
    ''' </summary>
    ''' <param name="data">画面情報</param>
    ''' <param name="daibikiShubetsu">代引方法</param>
    ''' <param name="tsudodaiShubetsu">通信販売大臣か否か</param>
    Friend Shared Sub GetDaibikiInformation(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef daibikiShubetsu As String, ByRef tsudodaiShubetsu As String)
        ' Derives two codes from the first row of T030CmnSpayCstmerMst.GetData: daibikiShubetsu is
        ' "1" only when PodCrcUtlFlg is "1", PodMnyTrfMtdDiv is "1" or "2" and PodCrcCotDiv is
        ' neither "0" nor "1", otherwise "0"; tsudodaiShubetsu is "1" only when PodCrcUtlFlg is
        ' "0". No rows sets both to "0". Example: "1", "2", "3" in those columns give "1" and "0".
        Dim tempDaibikiSbt As String = daibikiShubetsu
        Dim tempTsudoDaibikiSbt As String = tsudodaiShubetsu
        Dim dtDaibiki As DataTable = T030CmnSpayCstmerMst.GetData(data)
        If dtDaibiki.Rows.Count > 0 Then
            If dtDaibiki.Rows(0)("PodCrcUtlFlg").ToString().Equals("1") Then
                If dtDaibiki.Rows(0)("PodMnyTrfMtdDiv").Equals("1") OrElse _
                   dtDaibiki.Rows(0)("PodMnyTrfMtdDiv").Equals("2") Then
                    If Not dtDaibiki.Rows(0)("PodCrcCotDiv").Equals("0") AndAlso _
                       Not dtDaibiki.Rows(0)("PodCrcCotDiv").Equals("1") Then
                        tempDaibikiSbt = "1" '伝票代金
                    Else
                        tempDaibikiSbt = "0" '金額指定
                    End If
                Else
                    tempDaibikiSbt = "0" '金額指定
                End If
            Else
                tempDaibikiSbt = "0" '金額指定
            End If

            ' The two codes are decided independently; a PodCrcUtlFlg other than "0" or "1" gives
            ' "0" for both.
            If dtDaibiki.Rows(0)("PodCrcUtlFlg").ToString().Equals("0") Then
                tempTsudoDaibikiSbt = "1" '通信販売大臣
            Else
                tempTsudoDaibikiSbt = "0" 'ゆうメール等代引き大臣
            End If
        Else
            tempDaibikiSbt = "0" '金額指定
            tempTsudoDaibikiSbt = "0" 'ゆうメール等代引き大臣
        End If
        daibikiShubetsu = tempDaibikiSbt
        tsudodaiShubetsu = tempTsudoDaibikiSbt
    End Sub

    ''' <summary>
    ''' 差出区分を設定します.
    ''' </summary>
    ''' <param name="model">処理対象の行データ</param>
    Public Sub SetSashidashi_kbn(ByRef model As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' Only the first staging row's hasso_kbn matters: "2" sets sashidashi_kbn to "1", and "0",
        ' "1" or any other value sets "0". With no rows the model is left untouched and keeps
        ' whatever sashidashi_kbn it already had.
        Dim stage As DataTable = T070PodStg.GetPodStgList()

        If stage.Rows.Count > 0 Then
            If DBHelper.GetString(stage.Rows(0)("hasso_kbn")) = "0" Then
                model.Head.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(stage.Rows(0)("hasso_kbn")) = "1" Then
                model.Head.sashidashi_kbn = "0"
            ElseIf DBHelper.GetString(stage.Rows(0)("hasso_kbn")) = "2" Then
                model.Head.sashidashi_kbn = "1"
            Else
                model.Head.sashidashi_kbn = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' デフォルトテンプレートNoを初期化します.
    ''' </summary>
    ''' <param name="cmb">コントロール</param>
    ''' <param name="entryType">入力種別</param>
    ''' <param name="templateNo">テンプレートNo</param>
    Public Sub InitializeDefaultTemplateNo(ByVal cmb As Z01I01V01.Controls.DropDown _
                                           , ByVal entryType As String, ByRef templateNo As String)
        ' Looks up the template settings for the current member, PC, login user and entryType and
        ' takes the first row flagged default_template_kbn "1". When no row matches, templateNo
        ' and the drop-down keep their current values; any exception is swallowed.
        Dim tempTemplateNo As String = templateNo
        Try

            Dim dtDefault As DataTable = T070DTplCnf.FindByPrimaryKey _
                                        (SystemContext.ComMemberID, _
                                        SystemContext.ComPcID, _
                                        SystemContext.LoginUserID, _
                                        entryType)
            If dtDefault.Rows.Count > 0 Then
                '初期表示テンプレート情報
                Dim dt As DataRow = dtDefault.AsEnumerable().FirstOrDefault(Function(ByVal Row As DataRow) Row.Field(Of String)("default_template_kbn") = "1")
                If Not dt Is Nothing Then
                    Dim defaulTemplateNo As String = DBHelper.GetString(dt("template_no"))
                    ' The drop-down is set before tempTemplateNo, so if assigning SelectedValue
                    ' throws, the catch leaves templateNo at its incoming value.
                    cmb.SelectedValue = defaulTemplateNo
                    tempTemplateNo = defaulTemplateNo
                End If
            End If
        Catch ex As Exception

        End Try

        ' Written back outside the Try, so templateNo is always assigned, even after a swallowed
        ' exception.
        templateNo = tempTemplateNo
    End Sub

End Class
