' Helpers for address, sender and weight checks used by the shipping service. GetSashidashiten
' fills in any blank identity fields on the transaction, runs one of several BizCommon lookups
' chosen by the input category, and then reads the office name and postal code from T021Office.
' SetAddressData and SetAddressDataForce copy a postal-code search row into address and name edit
' boxes, the first only into empty boxes and the second by overwriting. IsAvailableJuryo checks a
' weight against a limit that depends on the mail type, and may ask the user to confirm.
' IsAvailableAddress resolves a code from the phone number and address, then passes its first two
' characters to IsSameTodofukenData, which counts matching T021PostalCodeList rows using the SQL
' built by IsSameTodofukenDataSql.
Imports System.Text
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z02I01V01.MaIRIS_Log
Imports jp.pelrora.LabelPrintClient.Z02I01V01.ServerLog
Imports jp.pelrora.LabelPrintClient.Z02I01V01.LogBase

Partial Public Class ServiceBase

    ''' <summary>
    ''' Identity fields for a request header; each is a plain string with no defaults.
    ''' </summary>
    Protected Structure Head
        Public com_member_id As String
        Public com_pc_id As String
        Public login_group_id As String
        Public login_user_id As String
    End Structure

    ''' <summary>
    ''' Result codes for a selection; the values are 0, 1, 2, 4 and 255.
    ''' </summary>
    Public Enum KyokudomeSelectResult As Integer
        None = 0
        Success = 1
        NoData = 2
        TooManyData = 4
        FatalError = 255
    End Enum

    ''' <summary>
    ''' 差出人会社名を取得する
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <param name="SashidashiZip"></param>
    ''' <returns>差出人会社名</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSashidashiten(ByVal argData As T070DpcPlnTrxData, ByRef SashidashiZip As String) As String
        ' Both the return value and SashidashiZip start empty, so every path that finds no data
        ' returns empty strings.
        Dim retval As String = String.Empty
        Dim GetDataResult As Boolean = False
        SashidashiZip = String.Empty

        ' Headの値がセットされていない場合
        ' com_member_id
        If Core.ReplaceNullValueAsString(argData.Head.com_member_id, "").Trim() = "" Then
            ' システムコンテキストよりセットする
            argData.Head.com_member_id = SystemContext.ComMemberID
        End If
        ' com_pc_id
        If Core.ReplaceNullValueAsString(argData.Head.com_pc_id, "").Trim() = "" Then
            ' システムコンテキストよりセットする
            argData.Head.com_pc_id = SystemContext.ComPcID
        End If
        ' login_user_id
        If Core.ReplaceNullValueAsString(argData.Head.login_user_id, "").Trim() = "" Then
            ' システムコンテキストよりセットする
            argData.Head.login_user_id = SystemContext.LoginUserID
        End If

        Dim T070MemberLinDic_Table As New DataTable
        Dim SyukadenDataTableRow As DataRow = Nothing
        Dim SyukadenDataTable As New DataTable
        Dim SyukadenStation As String = String.Empty
        Dim SyukadenSegmentDataTable As New DataTable
        Dim ToyamaShibuDataTable As New DataTable

        ' Input categories 1 to 4 use the standard lookup and 5 and 6 use the shipping lookup.
        ' Category 7 depends on the member's branch-link flag. Any other category, a missing
        ' member row, or a flag other than "1" or "2" leaves GetDataResult False.
        Select Case argData.Head.input_kbn
            Case "1", "3", "2", "4"
                '入力区分１：ダイレクト、入力区分３：Ｃ７、入力区分２：ダイレクト（別納）の場合
                GetDataResult = BizCommon.GetDaibikiKbnStandard(argData, SyukadenDataTableRow, SyukadenDataTable, SyukadenStation, BizCommon.GETKIND.Sashidashimoto)
            Case "5", "6"
                '入力区分5：出局の場合
                GetDataResult = BizCommon.GetDaibikiKbnSyukka(argData, SyukadenDataTableRow, SyukadenDataTable, SyukadenStation, BizCommon.GETKIND.Sashidashimoto)
            Case "7"
                '入力区分7：支店窓口の場合
                Dim memberlindic As DataRow
                ' The identity values passed here are the ones filled in from SystemContext above
                ' whenever they were blank.
                memberlindic = T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, argData.Head.com_pc_id, argData.Head.login_user_id)
                If memberlindic IsNot Nothing Then
                    If memberlindic("siten_ren_kahi_kbn").ToString = "1" Then

                        '支店直接接続可(1)の場合は、代引区分を取得する
                        GetDataResult = BizCommon.GetDaibikiKbnShitenCyokusetsu(argData, SyukadenDataTableRow, SyukadenDataTable, ToyamaShibuDataTable, SyukadenStation, BizCommon.GETKIND.Sashidashimoto)

                    ElseIf memberlindic("siten_ren_kahi_kbn").ToString = "2" Then

                        '全国連携可(2)の場合は、代引区分全国版を取得する
                        GetDataResult = BizCommon.GetDaibikiKbnZenkoku(argData, SyukadenDataTableRow, SyukadenDataTable, ToyamaShibuDataTable, SyukadenSegmentDataTable, SyukadenStation, BizCommon.GETKIND.Sashidashimoto)

                    End If
                End If

        End Select

        ' A True result is taken to mean SyukadenDataTable has at least one row, because row 0 is
        ' read with no count check.
        If GetDataResult Then

            Dim T021Office As New T021Office
            ' The corporation and office codes from the first lookup row select the office record.
            Dim dtOffice As DataTable = T021Office.GetT021OfficeData(SyukadenDataTable.Rows(0)("fd_LbrCorCod").ToString(), SyukadenDataTable.Rows(0)("fd_LbrOBsCod").ToString())

            ' If no office matches, the name and the postal code both stay empty.
            If dtOffice.Rows.Count > 0 Then
                retval = Core.ReplaceNullValueAsString(dtOffice.Rows(0)("OBsNme"), String.Empty)
                SashidashiZip = Core.ReplaceNullValueAsString(dtOffice.Rows(0)("OBsPslNum"), String.Empty)
            End If
        End If

        Return retval
    End Function

    ''' <summary>
    ''' 郵便番号検索結果の住所情報を住所エリアにセットする
    ''' </summary>
    ''' <param name="postrow"></param>
    ''' <param name="adrtxt1"></param>
    ''' <param name="adrtxt2"></param>
    ''' <param name="adrtxt3"></param>
    ''' <remarks></remarks>
    Friend Shared Sub SetAddressData(ByVal postrow As T021PostalCodeList.PostalRow, ByVal adrtxt1 As EditBase, ByVal adrtxt2 As EditBase, ByVal adrtxt3 As EditBase, ByVal nmtxt1 As EditBase, ByVal nmtxt2 As EditBase)
        ' The first address box receives the prefecture and city names joined together, the second
        ' the local area name, and the third the aza or chome name.
        Dim col2 As String = postrow.AllPfcNme + postrow.D20CtyDivWadTwnVlgNme
        Dim col3 As String = postrow.LclAdrNme
        Dim col4 As String = postrow.D62AzaChoumeNme

        Dim col6 As String = postrow.LrgLotCliNme
        ' col7 is always empty, so only col6, the large-lot client name, decides which branch runs
        ' below.
        Dim col7 As String = String.Empty
        ' Nothing is written unless all three address boxes are enabled and empty. Text the user
        ' has already entered is never overwritten.
        If adrtxt1.Enabled AndAlso adrtxt2.Enabled AndAlso adrtxt3.Enabled Then
            If adrtxt1.Text = String.Empty AndAlso adrtxt2.Text = String.Empty AndAlso adrtxt3.Text = String.Empty Then
                ' With no client name, only the address boxes are filled. With a client name, the
                ' address and name are written together only if both name boxes are enabled and
                ' empty. Otherwise nothing is written.
                If col6 = String.Empty AndAlso col7 = String.Empty Then
                    adrtxt1.Text = col2
                    adrtxt2.Text = col3
                    adrtxt3.Text = col4

                ElseIf nmtxt1.Enabled AndAlso nmtxt2.Enabled AndAlso nmtxt1.Text = String.Empty AndAlso nmtxt2.Text = String.Empty Then
                    adrtxt1.Text = col2
                    adrtxt2.Text = col3
                    adrtxt3.Text = col4
                    nmtxt1.Text = col6
                    nmtxt2.Text = col7
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 郵便番号検索結果の住所情報を住所エリアにセットする。但し、既存項目は無条件に上書きする(会社名を除く)。
    ''' </summary>
    ''' <param name="postrow"></param>
    ''' <param name="adrtxt1"></param>
    ''' <param name="adrtxt2"></param>
    ''' <param name="adrtxt3"></param>
    ''' <remarks></remarks>
    Friend Shared Sub SetAddressDataForce(ByVal postrow As T021PostalCodeList.PostalRow, ByVal adrtxt1 As EditBase, ByVal adrtxt2 As EditBase, ByVal adrtxt3 As EditBase, ByVal nmtxt1 As EditBase, ByVal nmtxt2 As EditBase)
        ' The same columns are built as in SetAddressData.
        Dim col2 As String = postrow.AllPfcNme + postrow.D20CtyDivWadTwnVlgNme
        Dim col3 As String = postrow.LclAdrNme
        Dim col4 As String = postrow.D62AzaChoumeNme

        Dim col6 As String = postrow.LrgLotCliNme
        Dim col7 As String = String.Empty

        ' The address boxes are overwritten whatever they hold.
        adrtxt1.Text = col2
        adrtxt2.Text = col3
        adrtxt3.Text = col4
        ' The name boxes change only when the row carries a client name. In that case nmtxt2 is
        ' cleared because col7 is always empty.
        If col6 <> String.Empty OrElse col7 <> String.Empty Then
            nmtxt1.Text = col6
            nmtxt2.Text = col7
        End If

    End Sub

    ''' <summary>
    ''' 重量制限
    ''' </summary>
    ''' <param name="yubinSyubetsu">郵便種別</param>
    ''' <param name="juryo">重量</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsAvailableJuryo(ByVal yubinSyubetsu As String, ByVal juryo As Long, ByRef LimitJuryo As Long, ByRef TeikeigaiKikakugaiFlg As String) As Boolean

        ' Types not listed pass with limit 0. LimitJuryo always receives the limit chosen below,
        ' even when the check passes.
        Dim ret As Boolean = True
        Dim limit As Long = 0
        Select Case yubinSyubetsu
            Case "1" '通常郵便
                limit = 1000
                If (juryo > 1000) Then
                    ret = False
                End If
            ' Types "2" and "7" share a limit of 50. The assignment inside the If repeats the same
            ' value.
            Case "2", "7" '書留、簡易書留
                limit = 50
                If (juryo > 50) Then
                    limit = 50
                    ret = False
                End If
            Case "3", "8" 'ゆうパック
                ' When the flag is "0", limit stays 0 in this branch. A weight of 1001 to 4000
                ' asks the user to confirm, a weight above 4000 fails, and a weight up to 1000
                ' passes.
                If TeikeigaiKikakugaiFlg = "0" Then
                    If (juryo < 4001 AndAlso juryo > 1000) Then
                        '注意メッセージ表示
                        If MessageBox.Show(MessageManger.GetMessage("I0742010048"), "情報", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            ' Answering Yes passes the check and sets the ByRef flag to "1". A
                            ' later call with that flag then takes the 4000 limit branch. For
                            ' example, juryo 2500 with flag "0" shows the dialog, and Yes returns
                            ' True with flag "1" and LimitJuryo 0.
                            ret = True
                            TeikeigaiKikakugaiFlg = "1"
                        Else
                            ret = False
                        End If
                    ElseIf juryo > 4000 Then
                        ret = False
                    End If
                Else
                    limit = 4000
                    If (juryo > 4000) Then
                        ret = False
                    End If
                End If
            Case "5" 'レターパック
                limit = 1000
                If (juryo > 1000) Then
                    ret = False
                End If
            Case Else
                'デフォルト値は出力しない
                ret = True
        End Select
        ' 制限重量
        LimitJuryo = limit
        Return ret
    End Function

    ''' <summary>
    ''' 住所のチェック
    ''' </summary>
    ''' <param name="postalcode"></param>
    ''' <param name="telno"></param>
    ''' <param name="adr1"></param>
    ''' <param name="adr2"></param>
    ''' <param name="adr3"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsAvailableAddress(ByVal postalcode As String, ByVal telno As String, ByVal adr1 As String,
                                              ByVal adr2 As String, ByVal adr3 As String) As Boolean
        ' The result defaults to False, so an unresolved code fails the check.
        Dim ret As Boolean = False
        ' When the exclusion flag is set, the check is skipped and every address passes.
        If SystemContext.AddressExcludeFlg Then
            Return True
        End If
        Dim jiscd As String = String.Empty
        ' jiscd is passed in empty and is expected to hold the resolved code afterwards.
        SearchJisBridge.ShrJIS_GetJis(telno, adr1, adr2, adr3, jiscd)
        ' A blank code or the all-zero code leaves the result False. Otherwise the code's first
        ' two characters are compared against the records for the postal code.
        If Not Core.IsNullOrWhiteSpace(jiscd) AndAlso Not jiscd = "0000000000000" Then
            ret = IsSameTodofukenData(jiscd.Substring(0, 2), postalcode)
        End If
        Return ret
    End Function

    Friend Shared Function IsSameTodofukenData(ByVal prefcode As String, ByVal postalcode As String) As Boolean
        Dim detect As Boolean = False
        Dim sql As String = IsSameTodofukenDataSql(prefcode, postalcode)
        ' Using disposes the query, and Finally closes it even when ExecuteScalar throws. The
        ' exception itself is not caught and reaches the caller.
        Using Q As Connection.PreparedQuery = Connection.DataAccess.GetInstance.CreatePreparedQuery(sql)
            Try
                Dim cnt As Object = Q.ExecuteScalar
                ' A Nothing result or a non-value result counts as no match. A DBNull result gives
                ' 0 through ReplaceNullValueAsLong.
                If Not cnt Is Nothing Then
                    If TypeOf cnt Is ValueType Then
                        Dim rec As Long = Core.ReplaceNullValueAsLong(cnt, 0)
                        detect = (rec > 0)
                    End If
                End If
            Finally
                Q.Close()
            End Try
        End Using
        Return detect
    End Function

    ''' <summary>
    ''' Builds a count of postal-code rows whose PslNum equals postalcode and whose LclPbcBdyCod
    ''' starts with prefcode. For example, prefcode "13" with postal code "1000001" gives PslNum =
    ''' "1000001" and LclPbcBdyCod like "13%", with both values quoted by
    ''' SqlHelper.GetSqlCharForString.
    ''' </summary>
    Private Shared Function IsSameTodofukenDataSql(ByVal prefcode As String, ByVal postalcode As String) As String
        Dim sql As New StringBuilder
        sql.Append("select")
        sql.Append("  count(1) as cnt")
        sql.Append(" from ")
        sql.Append("  T021PostalCodeList as pcl")
        sql.Append(" where ")
        sql.Append(" pcl.PslNum = " & SqlHelper.GetSqlCharForString(postalcode))
        sql.Append(" and pcl.LclPbcBdyCod like " & SqlHelper.GetSqlCharForString(prefcode & "%"))
        Return sql.ToString
    End Function

    ''' <summary>
    ''' 半角カンマを除く
    ''' </summary>
    ''' <param name="Str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RelpaceProhibitionChar(ByVal Str As String) As String
        ' The loop removes every entry of replstrs in order. It currently holds only the
        ' half-width comma, so "a,b,,c" becomes "abc". Adding entries to the array extends the
        ' removal.
        Dim replstrs(0) As String
        Dim soucechar As String = Str
        Dim ix As Integer
        replstrs(0) = ","
        For ix = 0 To replstrs.Length - 1
            soucechar = soucechar.Replace(replstrs(ix), String.Empty)
        Next
        Return soucechar
    End Function

    Public Sub cvs_hanbetsu_changed()
        ' Sets the hanbetsu code back to "0" and clears the three other m_cvs_ codes.
        m_cvs_hanbetsu_cd = "0"
        m_cvs_gyosya_cd = ""
        m_cvs_cvs_cd = ""
        m_cvs_tenpo_cd = ""
    End Sub

End Class
