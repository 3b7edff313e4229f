' Looks up which print label layouts (comprint_no with its branch number and report type name) the
' logged-in member, PC, login group and user may use, reading the print label setting table joined
' to the report definition table. SystemContext supplies both the four identity values that scope
' every query and the SQL type that picks the Mdb or other join and date syntax. Each query is
' built as one SQL string and run through a PreparedQuery that is filled into a new DataTable and
' then closed. The main overload turns a shipment record into ProductRow flag values, resolves the
' sender customer through BizCommon, and turns those flags into WHERE conditions. The three
' methods that get their query from DataAccess.GetInstance log any exception with WriteErrLog and
' rethrow it; selectOkurijyoGroupList runs on the accessor it is given and does no logging.
Option Explicit On
Option Strict On

Imports System.Text
Imports Byd.Connection

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Entity
    Public Class T070PrtLblCnfMst

        ''' <summary>
        ''' One value per column of the print label setting table. In the main overload it serves
        ''' only as a set of in-memory flags taken from the shipment header. Those flags are then
        ''' compared with "1" to decide which WHERE conditions are added. The identity,
        ''' validity-date and update fields are never filled in this class.
        ''' </summary>
        Public Structure ProductRow
            Public com_member_id As String
            Public com_pc_id As String
            Public login_group_id As String
            Public login_user_id As String
            Public comprint_no As String
            Public comprint_eda_no As String
            Public use_kbn As String
            Public yupac_shitei_kbn As String
            Public yubin_mail_shitei_kbn As String
            Public teikei_yubin_shitei_kbn As String
            Public teikeigai_yubin_shitei_kbn As String
            Public haitatsushitei_zon_shitei_kbn As String
            Public pospacket_shitei_kbn As String
            Public atena_label_shitei_kbn As String
            Public yupac_motobarai_shitei_kbn As String
            Public yupac_chakubarai_shitei_kbn As String
            Public yupac_daibiki_shitei_kbn As String
            Public yupac_security_shitei_kbn As String
            Public yupac_child_shitei_kbn As String
            Public yupac_reizo_shitei_kbn As String
            Public yupac_ofuku_shitei_kbn As String
            Public yupac_kuko_shitei_kbn As String
            Public yupac_golf_shitei_kbn As String
            Public yupac_ski_shitei_kbn As String
            Public yupac_hagaki_shitei_kbn As String
            Public yubin_daibiki_shitei_kbn As String
            Public yubin_kakitome_shitei_kbn As String
            Public yubin_kani_kakitome_shitei_kbn As String
            Public yubin_tkiroku_shitei_kbn As String
            Public uketen_hikae_shitei_kbn As String
            Public yobi1_kbn As String
            Public yobi2_kbn As String
            Public yobi3_kbn As String
            Public yobi4_kbn As String
            Public yobi5_kbn As String
            Public yobi6_kbn As String
            Public yobi7_kbn As String
            Public yobi8_kbn As String
            Public yobi9_kbn As String
            Public yobi10_kbn As String
            ''' <summary>
            ''' Validity range as text. In the Mdb branch today's date, formatted yyyyMMdd, is
            ''' tested with BETWEEN against these two columns, with both ends inclusive. Eight-digit
            ''' strings of that form sort the same as the dates they hold.
            ''' </summary>
            Public RcdAplSttYmd As String
            Public RcdAplTmtYmd As String
            Public toroku_ymd As String
            Public koshin_ymd As String
            Public koshin_login_group_id As String
            Public koshin_login_user_id As String
        End Structure

        ''' <summary>
        ''' Sets every flag from yupac_shitei_kbn through uketen_hikae_shitei_kbn to "", so a flag
        ''' the header never reaches stays blank and no condition is added for it. For example,
        ''' motobarai stays "" when motochaku_sbt is blank. The identity fields, the yobi fields and
        ''' the dates stay Nothing.
        ''' </summary>
        Private Shared Function InitProductRow() As ProductRow

            Dim mCatprotbl As New ProductRow
            mCatprotbl.yupac_shitei_kbn = ""
            mCatprotbl.yubin_mail_shitei_kbn = ""
            mCatprotbl.teikei_yubin_shitei_kbn = ""
            mCatprotbl.teikeigai_yubin_shitei_kbn = ""
            mCatprotbl.haitatsushitei_zon_shitei_kbn = ""
            mCatprotbl.pospacket_shitei_kbn = ""
            mCatprotbl.atena_label_shitei_kbn = ""
            mCatprotbl.yupac_motobarai_shitei_kbn = ""
            mCatprotbl.yupac_chakubarai_shitei_kbn = ""
            mCatprotbl.yupac_daibiki_shitei_kbn = ""
            mCatprotbl.yupac_security_shitei_kbn = ""
            mCatprotbl.yupac_child_shitei_kbn = ""
            mCatprotbl.yupac_reizo_shitei_kbn = ""
            mCatprotbl.yupac_ofuku_shitei_kbn = ""
            mCatprotbl.yupac_kuko_shitei_kbn = ""
            mCatprotbl.yupac_golf_shitei_kbn = ""
            mCatprotbl.yupac_ski_shitei_kbn = ""
            mCatprotbl.yupac_hagaki_shitei_kbn = ""
            mCatprotbl.yubin_daibiki_shitei_kbn = ""
            mCatprotbl.yubin_kakitome_shitei_kbn = ""
            mCatprotbl.yubin_kani_kakitome_shitei_kbn = ""
            mCatprotbl.yubin_tkiroku_shitei_kbn = ""
            mCatprotbl.uketen_hikae_shitei_kbn = ""
            Return mCatprotbl
        End Function

        ''' <summary>
        ''' 印刷ラベル設定DBSelect 発行日№(組み込み帳票選択画面リストボックス)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function SelectPrintNoDropDownItems() As DataTable
            Dim dt As DataTable = Nothing
            Dim sb As New StringBuilder

            Try
                '帳票ごと
                sb.Append("select ")
                ' report_type_nm comes from the left-joined report table, so it is DBNull for a
                ' label row whose comprint_no has no match there; the row is still returned.
                sb.Append("  label.comprint_no")
                sb.Append(", label.comprint_eda_no")
                sb.Append(", rep.report_type_nm")
                sb.Append(" from ")
                sb.Append(" T070PrtLblCnfMst label ")
                ' The join compares trimmed keys so that padded values on either side still match.
                ' The Mdb branch uses rtrim and the other branch uses trim; the same pair is
                ' repeated in every query of this class.
                If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                    '外部結合は"on"を入れる必要がある
                    'ver306 Val関数判定のカラム制限付きの外部結合に対応
                    sb.Append(" left join T070DefLdgShtMst rep on (rtrim(label.comprint_no) = rtrim(rep.comprint_no))")
                    '</ver306>
                Else
                    'ver306 Val関数判定のカラム制限付きの外部結合に対応
                    sb.Append(" left join T070DefLdgShtMst rep on (trim(label.comprint_no) = trim(rep.comprint_no))")
                    '</ver306>
                End If
                sb.Append(" where ")
                'ver306 ModifiedBegin 日付範囲の評価方法を修正
                If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                    ' Today's date, quoted by GetSqlCharForString, must lie inside the row's start
                    ' and end dates; rows outside that range are hidden from the list.
                    sb.AppendLine(SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & " between label.RcdAplSttYmd and label.RcdAplTmtYmd ")
                Else
                    ' For other SQL types, ConvertSqlBetween supplies the range test that follows
                    ' the quoted date; its exact text is up to SqlHelper.
                    sb.Append(SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & SqlHelper.ConvertSqlBetween("label.RcdAplSttYmd", "label.RcdAplTmtYmd"))
                End If
                'ver306 ModifiedEnd 日付範囲の評価方法を修正
                sb.Append(" and label.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                ' Together with the member condition above, the PC, group and user conditions
                ' limit rows to the current login as held in SystemContext.
                sb.Append(" and label.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sb.Append(" and label.login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                sb.Append(" and label.login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                ' Only use_kbn '1' rows appear in this list. GetOkurijyoShubetuByUserKubn is the
                ' method that selects by other use_kbn values.
                sb.Append(" and label.use_kbn = '1'")
                sb.Append(" order by ")
                sb.Append("label.comprint_no")
                sb.Append(", label.comprint_eda_no")

                ' The Try/Finally closes the query even when Fill throws, and Using then disposes
                ' it. A query with no matches returns an empty table rather than Nothing.
                dt = New DataTable()
                Using command As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sb.ToString())
                    Try
                        command.Fill(dt)
                    Finally
                        command.Close()
                    End Try
                End Using

                Return dt

            Catch ex As Exception
                WriteErrLog.Write(ex)
                ' Every failure, whether in building the SQL or in filling the table, is written
                ' to the error log and then passed on to the caller.
                Throw ex
            Finally
            End Try
        End Function


        ''' <summary>
        ''' 送り状種別(書き込み対象一覧（DataGrid）用テーブル) ユーザー区分より取得
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' argUserKubn = 7   完全自由設定/完全自由設定(後納)
        ''' argUserKubn = 11  完全自由設定(料金後納)
        ''' </remarks>
        Public Shared Function GetOkurijyoShubetuByUserKubn(ByVal argUserKubn As String) As DataTable
            ' Returns comprint_no and report_type_nm for every report type that has at least one
            ' label setting row for the current login with the given use_kbn. Unlike the drop-down
            ' queries, it has no validity-date test. The remarks give 7 and 11 as the expected
            ' arguments.
            Dim dt As DataTable = Nothing
            Dim sb As New StringBuilder
            Try
                'select文(付加情報管理マスタから読み込み)
                sb.AppendLine(" SELECT DISTINCT  ")
                sb.AppendLine("  RPT.comprint_no  ")
                sb.AppendLine(" ,RPT.report_type_nm  ")
                sb.AppendLine(" FROM T070DefLdgShtMst AS RPT  ")
                ' This is an inner join, so report types with no matching label row are dropped,
                ' and label rows with no report entry are dropped as well.
                sb.AppendLine(" INNER JOIN (  ")
                sb.AppendLine(" SELECT   ")
                sb.AppendLine("  PLCM.comprint_no       ")
                sb.AppendLine(" ,PLCM.comprint_eda_no   ")
                sb.AppendLine(" FROM T070PrtLblCnfMst AS PLCM  ")
                ' WHERE 1=1 lets every following condition start with AND.
                sb.AppendLine(" WHERE 1=1  ")
                sb.AppendLine(" AND PLCM.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sb.AppendLine(" AND PLCM.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sb.AppendLine(" AND PLCM.login_group_id  = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                sb.AppendLine(" AND PLCM.login_user_id    = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                ' RTRIM lets a padded stored value such as "7 " match the argument "7". The
                ' argument itself is not trimmed, so the caller must pass it without trailing
                ' spaces.
                sb.AppendLine(" AND RTRIM(PLCM.use_kbn        ) = " & SqlHelper.GetSqlCharForString(argUserKubn))
                sb.AppendLine(" ) AS LABEL  ")
                '外部結合は"on"を入れる必要がある
                'ver306 Val関数判定のカラム制限付きの外部結合に対応
                If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                    sb.AppendLine(" ON rtrim(RPT.comprint_no) = rtrim(LABEL.comprint_no)       ")
                Else
                    sb.AppendLine(" ON trim(RPT.comprint_no) = trim(LABEL.comprint_no)       ")
                End If
                '</ver306>
                sb.AppendLine(" ORDER BY RPT.comprint_no   ")

                dt = New DataTable
                ' The query comes from the shared DataAccess instance, and the table is returned
                ' in comprint_no order.
                Using command As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sb.ToString())
                    Try
                        command.Fill(dt)
                    Finally
                        command.Close()
                    End Try
                End Using

                Return dt

            Catch ex As Exception
                WriteErrLog.Write(ex)
                Throw ex
            Finally
            End Try
        End Function

        ''' <summary>
        ''' 印刷ラベル設定DBSelect 発行日№(組み込み帳票選択画面リストボックス)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function SelectPrintNoDropDownItems(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataTable
            ' Returns the label layouts that fit one shipment record. It first derives ProductRow
            ' flags from argData.Head, then looks up the sender customer and its input pattern to
            ' decide uketen_hikae_shitei_kbn. Next it builds a query on the label setting table
            ' with a condition for each flag that is set. Finally it adds the sender's four
            ' customer codes to every result row. Header fields that are read with Trim or Or must
            ' not be Nothing.
            Dim dt As DataTable = Nothing
            Dim sb As New StringBuilder
            ' rowCatpro starts with blank flags, and each block below overwrites only the flags
            ' that block is responsible for.
            Dim rowCatpro As ProductRow = InitProductRow()
            Try
                '郵便種別コード="0" ⇒ 印刷ラベル設定.郵パック指定区分="1"
                If argData.Head.yubin_sbt = "0" Then
                    rowCatpro.yupac_shitei_kbn = "1"
                Else
                    rowCatpro.yupac_shitei_kbn = "0"
                End If

                '郵便種別コード=="1" ⇒ 印刷ラベル設定.郵便物郵便指定区分 ="1"
                If argData.Head.yubin_sbt = "1" Then
                    rowCatpro.yubin_mail_shitei_kbn = "1"
                Else
                    rowCatpro.yubin_mail_shitei_kbn = "0"
                End If

                '郵便種別コード= "2" ⇒印刷ラベル設定.定型郵便物指定区分 = "1"
                If argData.Head.yubin_sbt = "2" Then
                    rowCatpro.teikei_yubin_shitei_kbn = "1"
                Else
                    rowCatpro.teikei_yubin_shitei_kbn = "0"
                End If

                '郵便種別コード= "3" ⇒ 印刷ラベル設定.定型外郵便物指定区分 = "1"
                If argData.Head.yubin_sbt = "3" Then
                    rowCatpro.teikeigai_yubin_shitei_kbn = "1"
                Else
                    rowCatpro.teikeigai_yubin_shitei_kbn = "0"
                End If

                'ver303　２次改善項目
                'レコード.郵便種別コード="0" and レコード. 配達指定（存置）区分<>"" and レコード. 配達指定（存置）区分<>"XX" ⇒
                '印刷ラベル設定.配達指定（存置）指定区分="1"
                If argData.Head.yubin_sbt = "0" Then
                    ' This flag is only evaluated for yubin_sbt "0", so for other codes it stays
                    ' "". Trim is called on haitatsushitei_zon_kbn directly, so that field must
                    ' not be Nothing. The value counts as set when it is non-blank and is not "00"
                    ' after trimming.
                    If argData.Head.haitatsushitei_zon_kbn.Trim <> "" AndAlso DBHelper.GetString(argData.Head.haitatsushitei_zon_kbn).Trim <> "00" Then
                        rowCatpro.haitatsushitei_zon_shitei_kbn = "1"
                    Else
                        rowCatpro.haitatsushitei_zon_shitei_kbn = "0"
                    End If
                End If
                '--------------------------------------------------------------------

                'レコード.郵便種別コード == "5"⇒印刷ラベル設定.ＰＯＳパケット指定区分="1"
                If argData.Head.yubin_sbt = "5" Then
                    rowCatpro.pospacket_shitei_kbn = "1"
                Else
                    rowCatpro.pospacket_shitei_kbn = "0"
                End If

                'レコード.郵便種別コード== "6" ⇒印刷ラベル設定.宛名ラベル指定区分 = "1"
                If argData.Head.yubin_sbt = "6" Then
                    rowCatpro.atena_label_shitei_kbn = "1"
                Else
                    rowCatpro.atena_label_shitei_kbn = "0"
                End If

                Dim dtFileName As New DataTable

                ' These locals are filled by the sender customer lookup below. When the lookup is
                ' skipped or returns False they stay Nothing or empty, and the empty codes still
                ' go into the input pattern query and the added result columns.
                Dim mMyDpcemstbl As DataRow = Nothing '郵便指定物データマスタから取得した1レコード

                Dim dtLblPrtCst As New DataTable   '営業所顧客管理マスタより取得したデータ

                Dim Biz32Bukken As String = String.Empty

                Dim dtFullDptCg As New DataTable   '支店取得データ

                Dim dtAllBsh As New DataTable    '全国支店取得サブルーチン戻り値

                '別納顧客判定関連
                Dim rep_ent_cod As String = String.Empty
                Dim rep_bes_cod As String = String.Empty
                Dim rep_dep001_cod As String = String.Empty
                Dim rep_dep002_cod As String = String.Empty
                Dim rcv_post_cod As String = String.Empty
                Dim rcv_oth_bsh_cod As String = String.Empty
                ' input_kbn decides which BizCommon lookup finds the sender customer. Values not
                ' listed here, such as "2" or "4", skip both this lookup and the input pattern
                ' lookup.
                Select Case argData.Head.input_kbn
                    Case "1", "3"
                        ' Each branch reads dtLblPrtCst.Rows(0) without checking the row count, so
                        ' it relies on the lookup supplying a first row whenever it returns True.
                        ' Biz32Bukken is set by the same call and is used later in the yobi9_kbn
                        ' condition.
                        If BizCommon.GetDaibikiKbnStandard(argData, mMyDpcemstbl, dtLblPrtCst, Biz32Bukken, BizCommon.GETKIND.BIZ32) Then
                            '別納顧客判定
                            If dtLblPrtCst.Rows(0)("fpd_LblPrtMemberPytMtdCod").ToString = "1" Then
                                WriteTraceLog.Write("T070PrtLblCnfMst＃SelectPrintNoDropDownItems", "別納顧客判定")
                                '受captro取替指定区分に「１」を設定
                                rowCatpro.uketen_hikae_shitei_kbn = "1"
                            End If
                            rep_ent_cod = dtLblPrtCst.Rows(0)("fpd_ent_cod").ToString
                            rep_bes_cod = dtLblPrtCst.Rows(0)("fpd_bes_cod").ToString
                            rep_dep001_cod = dtLblPrtCst.Rows(0)("fpd_dep001_cod").ToString
                            rep_dep002_cod = dtLblPrtCst.Rows(0)("fpd_dep002_cod").ToString
                            '作業店所コード
                            rcv_post_cod = dtLblPrtCst.Rows(0)("fd_LbrCorCod").ToString
                            rcv_oth_bsh_cod = dtLblPrtCst.Rows(0)("fd_LbrOBsCod").ToString
                        End If

                    Case "5"
                        If BizCommon.GetDaibikiKbnSyukka(argData, mMyDpcemstbl, dtLblPrtCst, Biz32Bukken, BizCommon.GETKIND.BIZ32) Then
                            '別納顧客判定
                            If dtLblPrtCst.Rows(0)("fpd_LblPrtMemberPytMtdCod").ToString = "1" Then
                                WriteTraceLog.Write("T070PrtLblCnfMst＃SelectPrintNoDropDownItems", "別納顧客判定")
                                '受captro取替指定区分に１を設定
                                rowCatpro.uketen_hikae_shitei_kbn = "1"
                            End If
                            rep_ent_cod = dtLblPrtCst.Rows(0)("fpd_ent_cod").ToString
                            rep_bes_cod = dtLblPrtCst.Rows(0)("fpd_bes_cod").ToString
                            rep_dep001_cod = dtLblPrtCst.Rows(0)("fpd_dep001_cod").ToString
                            rep_dep002_cod = dtLblPrtCst.Rows(0)("fpd_dep002_cod").ToString
                            '作業店所コード
                            rcv_post_cod = dtLblPrtCst.Rows(0)("fd_LbrCorCod").ToString
                            rcv_oth_bsh_cod = dtLblPrtCst.Rows(0)("fd_LbrOBsCod").ToString
                        End If

                    ' For input "7", the member link row of the shipment's member, PC and user
                    ' decides the lookup. If that row is missing, or its siten_ren_kahi_kbn is not
                    ' "1" or "2", all codes stay empty.
                    Case "7"
                        '店連携区分判定
                        Dim drMember As DataRow = T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, argData.Head.com_pc_id, argData.Head.login_user_id)
                        If drMember IsNot Nothing Then
                            Select Case drMember("siten_ren_kahi_kbn").ToString
                                Case "1"
                                    'レコード．集荷連携区分 = “1”:支店連携(支店直接)の場合
                                    '会員設定．支店連携可否区分 ＝ “1”:支店連携可の場合、
                                    '代引取扱条件取得ロジックで代引取扱条件情報を取得する

                                    If BizCommon.GetDaibikiKbnShitenCyokusetsu(argData, mMyDpcemstbl, dtLblPrtCst, dtFullDptCg, Biz32Bukken, BizCommon.GETKIND.BIZ32) Then
                                        '別納顧客判定
                                        If dtLblPrtCst.Rows(0)("fpd_LblPrtMemberPytMtdCod").ToString = "1" Then
                                            WriteTraceLog.Write("T070PrtLblCnfMst＃SelectPrintNoDropDownItems", "別納顧客判定")
                                            '受captro取替指定区分に１を設定
                                            rowCatpro.uketen_hikae_shitei_kbn = "1"
                                        End If

                                        rep_ent_cod = dtLblPrtCst.Rows(0)("fpd_ent_cod").ToString
                                        rep_bes_cod = dtLblPrtCst.Rows(0)("fpd_bes_cod").ToString
                                        rep_dep001_cod = dtLblPrtCst.Rows(0)("fpd_dep001_cod").ToString
                                        rep_dep002_cod = dtLblPrtCst.Rows(0)("fpd_dep002_cod").ToString
                                        '作業店所コード
                                        rcv_post_cod = dtFullDptCg.Rows(0)("shop_cop_cd").ToString
                                        rcv_oth_bsh_cod = dtFullDptCg.Rows(0)("shop_cd").ToString
                                    End If

                                Case "2"
                                    '全国専用テーブル参照の場合は支店連携(幹事店)ロジックを実行する
                                    If BizCommon.GetDaibikiKbnZenkoku(argData, mMyDpcemstbl, dtLblPrtCst, dtFullDptCg, dtAllBsh, Biz32Bukken, BizCommon.GETKIND.BIZ32) Then
                                        '別納顧客判定
                                        If dtLblPrtCst.Rows(0)("fpd_LblPrtMemberPytMtdCod").ToString = "1" Then
                                            WriteTraceLog.Write("T070PrtLblCnfMst＃SelectPrintNoDropDownItems", "別納顧客判定")
                                            '受captro取替指定区分に１を設定
                                            rowCatpro.uketen_hikae_shitei_kbn = "1"
                                        End If

                                        rep_ent_cod = dtLblPrtCst.Rows(0)("fpd_ent_cod").ToString
                                        rep_bes_cod = dtLblPrtCst.Rows(0)("fpd_bes_cod").ToString
                                        rep_dep001_cod = dtLblPrtCst.Rows(0)("fpd_dep001_cod").ToString
                                        rep_dep002_cod = dtLblPrtCst.Rows(0)("fpd_dep002_cod").ToString
                                        ' The national table may return no branch for the
                                        ' shipment. In that case the work office codes are set to
                                        ' "" and the input pattern lookup runs with blank office
                                        ' codes.
                                        If dtAllBsh.Rows.Count > 0 Then
                                            rcv_post_cod = dtAllBsh.Rows(0)("InChrgCorCod").ToString
                                            rcv_oth_bsh_cod = dtAllBsh.Rows(0)("InChrgOBsCod").ToString
                                            WriteTraceLog.Write("支店連携(幹事店):", "作業店所コード取得可（郵便番号より取得）＝" & rcv_post_cod & "," & rcv_oth_bsh_cod)
                                        Else
                                            rcv_post_cod = ""
                                            rcv_oth_bsh_cod = ""
                                            WriteTraceLog.Write("支店連携(幹事店):", "作業店所コード取得不可（郵便番号より取得不可）")
                                        End If

                                    End If

                            End Select

                        End If

                End Select

                '集荷入力パタン取得
                Select Case argData.Head.input_kbn
                    Case "1", "3", "5", "7"
                        ' This step runs for every input value that had a sender lookup, even when
                        ' that lookup returned False and the codes are still empty.
                        Dim dtNyuryokuPatten As DataTable = T030CliPreGrantPoMst.SelectRecordData(rep_ent_cod, rep_bes_cod, rep_dep001_cod, rep_dep002_cod, "00", rcv_post_cod, rcv_oth_bsh_cod)  '集荷入力パタンマスタから取得したデータ
                        If dtNyuryokuPatten IsNot Nothing AndAlso dtNyuryokuPatten.Rows.Count > 0 Then
                            WriteTraceLog.Write("T070PrtLblCnfMst＃集荷入力パタン：", dtNyuryokuPatten.Rows(0)("PckPkgIptPtnCod").ToString)

                            '集荷入力パタン-1(誤謬回避入力なし)を除く

                            '305　集荷入力ディックに未登録の場合も「受け取取り替え指定無し」とはならない
                            '「く」参照ポイントマスタから該当する「集荷入力パターンマスタ」レコードなし⇒ 「受け取取り替え指定無し」
                            If Not dtNyuryokuPatten.Rows(0)("PckPkgIptPtnCod").ToString.Equals("1") Then
                                rowCatpro.uketen_hikae_shitei_kbn = "1"
                            End If
                            '-------
                        Else
                            WriteTraceLog.Write("T070PrtLblCnfMst＃集荷入力パタン：", "－")
                            '「く」該当する「郵便振込印刷指定マスタ」レコードがない⇒ 「受け取取り替え指定無し」
                            rowCatpro.uketen_hikae_shitei_kbn = "1"
                        End If

                End Select
                '集荷入力パタン取得　END

                '郵便種別コード="0" ⇒
                If argData.Head.yubin_sbt = "0" Then
                    '元払い/着払い区分="0" ⇒ 印刷ラベル設定.ゆうパック元払い指定区分="1"
                    If argData.Head.motochaku_sbt = "0" Then
                        ' A blank motochaku_sbt leaves both motobarai and chakubarai as "". A
                        ' value other than "0" or "1" sets both to "0". In both cases neither of
                        ' them adds a condition.
                        rowCatpro.yupac_motobarai_shitei_kbn = "1"
                    ElseIf argData.Head.motochaku_sbt <> "" Then
                        rowCatpro.yupac_motobarai_shitei_kbn = "0"
                    End If

                    '元払い/着払い区分="1" ⇒ 印刷ラベル設定.ゆうパック着払い指定区分="1"
                    If argData.Head.motochaku_sbt = "1" Then
                        rowCatpro.yupac_chakubarai_shitei_kbn = "1"
                    ElseIf argData.Head.motochaku_sbt <> "" Then
                        rowCatpro.yupac_chakubarai_shitei_kbn = "0"
                    End If

                    '代引き種別="1" ⇒元払い/着払い区分=""、代引区分="1"を設定
                    '印刷ラベル設定.ゆうパック元払い指定区分="0" and 印刷ラベル設定.ゆうパック着払い指定区分="0"
                    '印刷ラベル設定.ゆうパック代引区分="1"
                    If argData.Head.daibiki_sbt = "1" Then
                        ' Cash on delivery overrides the prepaid/collect choice: both flags become
                        ' "0", so only the daibiki condition is added. For example, motochaku "0"
                        ' with daibiki "1" ends with motobarai "0".
                        rowCatpro.yupac_daibiki_shitei_kbn = "1"
                        rowCatpro.yupac_motobarai_shitei_kbn = "0"      '305
                        rowCatpro.yupac_chakubarai_shitei_kbn = "0"     '305
                    Else
                        rowCatpro.yupac_daibiki_shitei_kbn = "0"
                    End If

                    'レコード．書留・セキュリティ種別="2" ⇒ 印刷ラベル設定.ゆうパックセキュリティ指定区分="1"
                    If argData.Head.kakitome_security_sbt = "2" Then
                        ' Only security type "2" counts for Yu-Pack. Its value decides which pair
                        ' of label values is accepted further down.
                        rowCatpro.yupac_security_shitei_kbn = "1"
                    Else
                        rowCatpro.yupac_security_shitei_kbn = "0"
                    End If

                    '冷蔵/冷凍種別="0"⇒印刷ラベル設定.ゆうパックチルドゾーン指定区分,印刷ラベル設定.ゆうパック冷蔵指定区分=0 
                    If argData.Head.horei_sbt = "0" Or argData.Head.horei_sbt.Trim = String.Empty Then
                        ' Or evaluates both operands, so horei_sbt must not be Nothing even when
                        ' it equals "0". A blank or "0" value sets both cold-chain flags to "0".
                        rowCatpro.yupac_child_shitei_kbn = "0"          'ver303　２次改善項目
                        rowCatpro.yupac_reizo_shitei_kbn = "0"          'ver303　２次改善項目
                    End If
                    'レコード.冷蔵/冷凍種別=="1" ⇒印刷ラベル設定.ゆうパックチルド指定区分="1"
                    If argData.Head.horei_sbt = "1" Then
                        ' Value "1" sets the chilled flag and leaves the refrigerated flag "".
                        ' Value "2" does the reverse. Any other value, such as "3", leaves both
                        ' "", and none of the three cold-chain branches in the SQL matches, so no
                        ' cold-chain condition is added.
                        rowCatpro.yupac_child_shitei_kbn = "1"
                    End If
                    'レコード.冷蔵/冷凍種別=="2" ⇒印刷ラベル設定.ゆうパック冷蔵指定区分="1"
                    If argData.Head.horei_sbt = "2" Then
                        rowCatpro.yupac_reizo_shitei_kbn = "1"
                    End If

                    If argData.Head.kukoriyo_kbn = "1" Then
                        ' Airport use is a separate flag. In the SQL it takes priority over golf
                        ' and ski.
                        rowCatpro.yupac_kuko_shitei_kbn = "1"
                    Else
                        rowCatpro.yupac_kuko_shitei_kbn = "0"
                    End If

                    'レイジャー区分の判定
                    If (argData.Head.leisure_kbn <> Nothing AndAlso argData.Head.leisure_kbn.Trim = "1") Then
                        'レコード. レジャー種別="1"⇒印刷ラベル設定.ゆうパックゴルフ指定区分="1"
                        rowCatpro.yupac_golf_shitei_kbn = "1"
                    ElseIf (argData.Head.leisure_kbn <> Nothing AndAlso argData.Head.leisure_kbn.Trim = "2") Then
                        '"レコード.レジャー種別="2"⇒印刷ラベル設定.ゆうパックスキー指定区分="1"
                        rowCatpro.yupac_ski_shitei_kbn = "1"
                    Else
                        'レコード.レジャー種別ブランク or レジャー種別なし⇒ 印刷ラベル設定.ゆうパックゴルフ指定区分=0 かつ
                        '印刷ラベル設定.ゆうパックスキー指定区分は="0"に設定
                        rowCatpro.yupac_golf_shitei_kbn = "0"
                        ' Comparing a String with <> Nothing in VB compares it with "", so a blank
                        ' or missing leisure_kbn ends up here. When golf is chosen, ski stays "",
                        ' and the reverse; only this Else path sets both to "0".
                        rowCatpro.yupac_ski_shitei_kbn = "0"
                    End If

                    'レコード.ゴルフ変換済み配達はがき区分="1" ⇒印刷ラベル設定.ゆうパックはがき指定区分="1"
                    If argData.Head.goirai_todokehagaki_kbn = "1" Then
                        ' The hagaki flag only widens or narrows the accepted label values later;
                        ' it never excludes every row by itself.
                        rowCatpro.yupac_hagaki_shitei_kbn = "1"
                    Else
                        rowCatpro.yupac_hagaki_shitei_kbn = "0"
                    End If


                    'レコード.郵便種別コード<>"0" ⇒  ゆうパック以外が選択されている場合
                Else

                    'レコード.代引き種別="1" ⇒ 印刷ラベル設定.郵便物代引き区分="1"
                    If argData.Head.daibiki_sbt = "1" Then
                        ' This branch covers every yubin_sbt other than "0", including codes that
                        ' set no service flag.
                        rowCatpro.yubin_daibiki_shitei_kbn = "1"
                    Else
                        rowCatpro.yubin_daibiki_shitei_kbn = "0"
                    End If

                    'レコード.書留・セキュリティ種別="2" ⇒印刷ラベル設定.郵便物書留指定区分=１
                    If argData.Head.kakitome_security_sbt = "2" Then
                        ' The registered-mail types are exclusive: "2" is registered, "1" is
                        ' simple registered and "3" is recorded delivery. yobi8_kbn becomes "1"
                        ' only when none of these apply and daibiki_sbt is "1". For example,
                        ' kakitome "2" with daibiki "1" sets the registered flag and
                        ' yubin_daibiki, but not yobi8.
                        rowCatpro.yubin_kakitome_shitei_kbn = "1"
                        'Ver303　2次改善項目
                        'レコード. 書留・セキュリティ種別="1" ⇒ 印刷ラベル設定.郵便物書留（簡易書留）　指定区分=１
                    ElseIf argData.Head.kakitome_security_sbt = "1" Then
                        rowCatpro.yubin_kani_kakitome_shitei_kbn = "1"
                        'レコード. 書留・セキュリティ種別="3" ⇒  印刷ラベル設定.郵便物書留（特定記録）指定区分=１
                    ElseIf argData.Head.kakitome_security_sbt = "3" Then
                        rowCatpro.yubin_tkiroku_shitei_kbn = "1"
                        'レコード.代引き種別="1" ⇒  印刷ラベル設定.予備8区分=１
                    ElseIf argData.Head.daibiki_sbt = "1" Then  'INSERT 代引き 2016/11/01 Ver302
                        rowCatpro.yobi8_kbn = "1"
                        'Ver303 End
                    End If

                End If

                ' Besides the layout keys and report name, the select list returns the label's
                ' Yu-Pack flags and three columns that ProductRow has no field for, so callers can
                ' read them from the result.
                sb.AppendLine("SELECT ")
                sb.AppendLine("  label.comprint_no")
                sb.AppendLine(", label.comprint_eda_no")
                sb.AppendLine(", rep.report_type_nm")

                '締め切って照会出来るか注意が必要
                sb.AppendLine(", label.yupac_shitei_kbn")
                sb.AppendLine(", label.yupac_motobarai_shitei_kbn")
                sb.AppendLine(", label.yupac_chakubarai_shitei_kbn")
                sb.AppendLine(", label.yupac_daibiki_shitei_kbn")
                sb.AppendLine(", label.yupac_security_shitei_kbn")
                sb.AppendLine(", label.yupac_child_shitei_kbn")
                sb.AppendLine(", label.yupac_reizo_shitei_kbn")
                sb.AppendLine(", label.yupac_ofuku_shitei_kbn")
                sb.AppendLine(", label.yupac_kuko_shitei_kbn")
                sb.AppendLine(", label.yupac_golf_shitei_kbn")
                sb.AppendLine(", label.yupac_ski_shitei_kbn")
                sb.AppendLine(", label.yupac_hagaki_shitei_kbn")
                sb.AppendLine(", label.convenience_uketori_kbn")
                sb.AppendLine(", label.ittai_picking_kbn")
                sb.AppendLine(", label.ittai_paid_kbn")
                sb.AppendLine(" FROM ")
                sb.AppendLine(" T070PrtLblCnfMst AS label ")
                '外部結合は"on"を入れる必要がある
                'ver306 Val関数判定のカラム制限付きの外部結合に対応
                If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                    ' The report table join and the date test below match the parameterless
                    ' overload, so both lists apply the same base rules.
                    sb.AppendLine(" LEFT JOIN T070DefLdgShtMst rep on (rtrim(label.comprint_no) = rtrim(rep.comprint_no))")
                Else
                    sb.AppendLine(" LEFT JOIN T070DefLdgShtMst rep on (trim(label.comprint_no) = trim(rep.comprint_no))")
                End If
                '</ver306>
                sb.AppendLine(" WHERE ")
                'ver306 ModifiedBegin 日付範囲の評価方法を修正
                If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                    sb.AppendLine(SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & " between label.RcdAplSttYmd and label.RcdAplTmtYmd ")
                Else
                    sb.AppendLine(SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & SqlHelper.ConvertSqlBetween("label.RcdAplSttYmd", "label.RcdAplTmtYmd"))
                End If
                'ver306 ModifiedEnd 日付範囲の評価方法を修正
                sb.AppendLine(" AND label.com_member_id  = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                ' The identity and use_kbn conditions are the same as in the parameterless
                ' overload; the flag conditions are added after them.
                sb.AppendLine(" AND label.com_pc_id      = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sb.AppendLine(" AND label.login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                sb.AppendLine(" AND label.login_user_id  = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                sb.AppendLine(" AND label.use_kbn  = '1' ")

                ' This chain adds at most one service-type condition: the first flag in this order
                ' that equals "1". Because the yubin_sbt flags are exclusive, this is normally the
                ' one for that code, and none for a code such as "4".
                If rowCatpro.yupac_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.yupac_shitei_kbn                = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_shitei_kbn))

                ElseIf rowCatpro.yubin_mail_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.yubin_mail_shitei_kbn           = " & SqlHelper.GetSqlCharForString(rowCatpro.yubin_mail_shitei_kbn))

                ElseIf rowCatpro.teikei_yubin_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.teikei_yubin_shitei_kbn         = " & SqlHelper.GetSqlCharForString(rowCatpro.teikei_yubin_shitei_kbn))

                ElseIf rowCatpro.teikeigai_yubin_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.teikeigai_yubin_shitei_kbn      = " & SqlHelper.GetSqlCharForString(rowCatpro.teikeigai_yubin_shitei_kbn))

                    'ver303 2次改善項目
                ElseIf rowCatpro.haitatsushitei_zon_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.haitatsushitei_zon_shitei_kbn   = " & SqlHelper.GetSqlCharForString(rowCatpro.haitatsushitei_zon_shitei_kbn))
                    'ver303　End
                ElseIf rowCatpro.pospacket_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.pospacket_shitei_kbn            = " & SqlHelper.GetSqlCharForString(rowCatpro.pospacket_shitei_kbn))

                ElseIf rowCatpro.atena_label_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.atena_label_shitei_kbn          = " & SqlHelper.GetSqlCharForString(rowCatpro.atena_label_shitei_kbn))
                End If

                ' This branches again on the header's yubin_sbt, not on the derived flag, so the
                ' Yu-Pack conditions follow the same split as the flag blocks above.
                If argData.Head.yubin_sbt = "0" Then
                    '元払・着払い区分の出力項目
                    If rowCatpro.yupac_motobarai_shitei_kbn = "1" Then
                        ' The prepaid, collect and cash-on-delivery conditions are added only when
                        ' the flag is "1". For example, a collect shipment filters on chakubarai
                        ' alone, and rows with any motobarai value remain.
                        sb.AppendLine(" AND label.yupac_motobarai_shitei_kbn      = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_motobarai_shitei_kbn))
                    End If

                    If rowCatpro.yupac_chakubarai_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yupac_chakubarai_shitei_kbn     = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_chakubarai_shitei_kbn))
                    End If

                    If rowCatpro.yupac_daibiki_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yupac_daibiki_shitei_kbn        = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_daibiki_shitei_kbn))
                    End If

                    If rowCatpro.yupac_security_shitei_kbn <> "1" Then   '書留・セキュリティ種別の出力項目
                        ' Label value '1' matches both cases. A non-security shipment also accepts
                        ' '0', and a security shipment also accepts '2'. So a label stored as '2'
                        ' is offered only for security shipments, and '0' only for the others.
                        sb.AppendLine(" AND label.yupac_security_shitei_kbn in ('0','1') ")
                    Else
                        sb.AppendLine(" AND label.yupac_security_shitei_kbn in ('1','2') ")
                    End If

                    '                      冷蔵・冷凍指定区分の出力項目
                    '                      1.レコード. 冷蔵・冷凍種別="0" の場合
                    If rowCatpro.yupac_child_shitei_kbn = "0" AndAlso rowCatpro.yupac_reizo_shitei_kbn = "0" Then
                        ' Both "0": both columns may be '0' or '1'. Chilled: the chilled column
                        ' must be '1'. Refrigerated: the refrigerated column must be '1'. In each
                        ' case the other column is left at '0' or '1'.
                        sb.AppendLine(" AND label.yupac_child_shitei_kbn in ('0','1') ")
                        sb.AppendLine(" AND label.yupac_reizo_shitei_kbn in ('0','1') ")
                    ElseIf rowCatpro.yupac_child_shitei_kbn = "1" Then
                        '2.レコード. 冷蔵・冷凍種別="1" の場合
                        sb.AppendLine(" AND label.yupac_child_shitei_kbn ='1' ")
                        sb.AppendLine(" AND label.yupac_reizo_shitei_kbn in ('0','1') ")
                    ElseIf rowCatpro.yupac_reizo_shitei_kbn = "1" Then
                        '3.レコード. 冷蔵・冷凍種別="2" の場合
                        sb.AppendLine(" AND label.yupac_child_shitei_kbn in ('0','1') ")
                        sb.AppendLine(" AND label.yupac_reizo_shitei_kbn ='1' ")
                    End If

                    'fukurosyuka_ymd(封入日)<>""、"NULL"の場合
                    If argData.Head.fukurosyuka_ymd <> Nothing AndAlso argData.Head.fukurosyuka_ymd.ToString <> String.Empty Then
                        ' This condition is taken straight from the header's fukurosyuka_ymd,
                        ' because the ofuku flag in ProductRow is never set. Any non-empty value
                        ' accepts '1' or '2'; an empty value requires '0'.
                        sb.AppendLine(" AND label.yupac_ofuku_shitei_kbn  in ('1','2') ")
                    Else
                        sb.AppendLine(" AND label.yupac_ofuku_shitei_kbn  ='0' ")
                    End If

                    If rowCatpro.yupac_kuko_shitei_kbn = "1" Then
                        ' Airport use wins over leisure: with kuko "1" and golf "1", only the
                        ' airport condition is added and golf and ski are left unconstrained. Only
                        ' when none of the three is "1" must both golf and ski be '0'.
                        sb.AppendLine(" AND label.yupac_kuko_shitei_kbn           = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_kuko_shitei_kbn))
                    ElseIf rowCatpro.yupac_golf_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yupac_golf_shitei_kbn			  = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_golf_shitei_kbn))
                    ElseIf rowCatpro.yupac_ski_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yupac_ski_shitei_kbn			  = " & SqlHelper.GetSqlCharForString(rowCatpro.yupac_ski_shitei_kbn))
                    Else
                        sb.AppendLine(" AND label.yupac_golf_shitei_kbn			  = '0' ")
                        sb.AppendLine(" AND label.yupac_ski_shitei_kbn			  = '0' ")
                    End If

                    If rowCatpro.yupac_hagaki_shitei_kbn = "1" Then
                        ' A hagaki shipment accepts label values '1' and '2'; any other shipment
                        ' accepts '0' and '1'. So '1' serves both kinds of shipment.
                        sb.AppendLine(" AND label.yupac_hagaki_shitei_kbn in ('1','2') ")
                    Else
                        sb.AppendLine(" AND label.yupac_hagaki_shitei_kbn in ('0','1') ")
                    End If

                    ' Biz32Bukken comes from the BizCommon lookup and stays empty when that lookup
                    ' was skipped. "2" accepts '0', '2' and '3'. Otherwise a prepaid shipment
                    ' accepts '0', '1' and '3', and any other shipment accepts '0' and '1'.
                    If Biz32Bukken = "2" Then
                        sb.AppendLine(" AND label.yobi9_kbn in ('0','2','3') ")
                    Else
                        If rowCatpro.yupac_motobarai_shitei_kbn = "1" Then
                            sb.AppendLine(" AND label.yobi9_kbn in ('0','1','3') ")
                        Else
                            sb.AppendLine(" AND label.yobi9_kbn in ('0','1') ")
                        End If
                    End If
                Else
                    ' Unlike the other postal flags, this condition is always added, with either
                    ' "1" or "0". A postal shipment therefore only matches rows whose
                    ' yubin_daibiki_shitei_kbn equals that value exactly.
                    sb.AppendLine(" AND label.yubin_daibiki_shitei_kbn        = " & SqlHelper.GetSqlCharForString(rowCatpro.yubin_daibiki_shitei_kbn))
                    ' yobi8_kbn is Nothing unless set, and VB treats Nothing as "" in this
                    ' comparison, so the condition is added only for cash on delivery without a
                    ' registered type.
                    If rowCatpro.yobi8_kbn = "1" Then
                        sb.AppendLine(" AND label.yobi8_kbn       = " & SqlHelper.GetSqlCharForString(rowCatpro.yobi8_kbn))
                    End If

                    ' At most one of these three flags can be "1", so at most one registered-mail
                    ' condition is added.
                    If rowCatpro.yubin_kakitome_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yubin_kakitome_shitei_kbn       = " & SqlHelper.GetSqlCharForString(rowCatpro.yubin_kakitome_shitei_kbn))
                        'ver303 2次改善項目
                    End If
                    If rowCatpro.yubin_kani_kakitome_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yubin_kani_kakitome_shitei_kbn  = " & SqlHelper.GetSqlCharForString(rowCatpro.yubin_kani_kakitome_shitei_kbn))
                    End If
                    If rowCatpro.yubin_tkiroku_shitei_kbn = "1" Then
                        sb.AppendLine(" AND label.yubin_tkiroku_shitei_kbn        = " & SqlHelper.GetSqlCharForString(rowCatpro.yubin_tkiroku_shitei_kbn))
                    End If
                End If

                ' Only a "1" restricts rows. When the flag is blank, labels with any
                ' uketen_hikae_shitei_kbn value are returned.
                If rowCatpro.uketen_hikae_shitei_kbn = "1" Then
                    sb.AppendLine(" AND label.uketen_hikae_shitei_kbn         = " & SqlHelper.GetSqlCharForString(rowCatpro.uketen_hikae_shitei_kbn))
                End If

                sb.AppendLine(" order by ")
                sb.AppendLine("label.comprint_no")
                sb.AppendLine(", label.comprint_eda_no")
                ' The full SQL is written to the trace log before it runs, which makes the chosen
                ' conditions visible for each shipment.
                WriteTraceLog.Write("印刷ラベル設定SQL", sb.ToString)
                dt = New DataTable()
                Using command As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sb.ToString())
                    Try
                        command.Fill(dt)
                    Finally
                        command.Close()
                    End Try
                End Using
                ' 差出人の顧客コード（上で取得したもの）を各行に持たせる（R-PS 連携画面の SetBiz32 が読む）
                For Each codeName As String In New String() {"EntCod", "BesCod", "Dep001Cod", "Dep002Cod"}
                    dt.Columns.Add(codeName, GetType(String))
                Next
                For Each row As DataRow In dt.Rows
                    row("EntCod") = rep_ent_cod : row("BesCod") = rep_bes_cod : row("Dep001Cod") = rep_dep001_cod : row("Dep002Cod") = rep_dep002_cod
                Next

                Return dt

            Catch ex As Exception
                WriteErrLog.Write(ex)
                Throw ex
            Finally
            End Try
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' 指定された送り状種別(帳票番号)ごとの帳票一覧を取得する
        ''' </summary>
        ''' <param name="accessor">DBアクセサー</param>
        ''' <param name="keys">送り状種別le_bangou</param>
        ''' <returns>取得データ</returns>
        ''' <remarks></remarks>
        ''' -----------------------------------------------------------------------------
        Public Shared Function selectOkurijyoGroupList(ByVal accessor As DataAccess, ByVal ParamArray keys As String()) As DataTable
            ' Unlike the other queries, this one runs on the DataAccess passed in by the caller
            ' and has no logging Try/Catch, so exceptions reach the caller unlogged. The table is
            ' created before the query, so it is never Nothing.
            Dim dt As New DataTable
            Dim sql As String = selectOkurijyoGroupListSql(keys)

            Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
                Try
                    query.Fill(dt)
                Finally
                    query.Close()
                End Try
            End Using

            Return dt
        End Function

        ''' <summary>
        ''' Builds the SQL for selectOkurijyoGroupList: distinct layout numbers valid today for the
        ''' current member, PC, login group and user with use_kbn '1'. Each key goes through GetSqlCharForString
        ''' before it enters the IN list.
        ''' </summary>
        Private Shared Function selectOkurijyoGroupListSql(ByVal ParamArray keys As String()) As String
            Dim sb As New StringBuilder
            sb.Append("select ")
            sb.Append(" distinct ")
            sb.Append("  label.comprint_no")
            sb.Append(", rep.report_type_nm")
            sb.Append(" from ")
            sb.Append(" T070PrtLblCnfMst label ")
            ' The report join uses the same trimmed-key comparison as the other queries.
            If SystemContext.SysInfo.SQLType = SystemContext.SqlType.Mdb Then
                '外部結合は"on"を入れる必要がある
                'ver306 Val関数判定のカラム制限付きの外部結合に対応
                sb.Append(" left join T070DefLdgShtMst rep on (rtrim(label.comprint_no) = rtrim(rep.comprint_no))")
                '</ver306>
            Else
                'ver306 Val関数判定のカラム制限付きの外部結合に対応
                sb.Append(" left join T070DefLdgShtMst rep on (trim(label.comprint_no) = trim(rep.comprint_no))")
                '</ver306>
            End If
            sb.Append(" where ")
            sb.Append("label.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
            sb.Append(" and label.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
            sb.Append(" and label.login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            sb.Append(" and label.login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            ' Here the date test uses plain BETWEEN for every SQL type; the other queries build it
            ' with ConvertSqlBetween when the SQL type is not Mdb.
            sb.Append(" and " & SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & " between label.RcdAplSttYmd and label.RcdAplTmtYmd")
            sb.Append(" and " & SqlHelper.GetSqlCharForString(Date.Now.ToString("yyyyMMdd")) & " between label.RcdAplSttYmd and label.RcdAplTmtYmd")
            sb.Append(" and label.use_kbn = '1'")

            ' With no keys, an IN list would be empty. The always-false "1 = 2" instead returns an
            ' empty table that still has the expected columns.
            If keys.Length > 0 Then
                Dim criteria = From key In keys
                               Select SqlHelper.GetSqlCharForString(key)
                ' ToArray runs the LINQ projection, and the quoted keys are joined with commas
                ' into the IN list. For example, keys "A" and "B" become two quoted values in that
                ' list.
                sb.AppendFormat(" and label.comprint_no in ({0})", String.Join(", ", criteria.ToArray))
            Else
                sb.Append(" and 1 = 2 ")
            End If
            sb.Append(" order by ")
            sb.Append("label.comprint_no")

            Return sb.ToString
        End Function

        ''' <summary>
        ''' Collects the sender customer codes, the two product codes, the payment method code and
        ''' the work office codes for one shipment header row. On success it overwrites the ByRef
        ''' arguments and returns True; otherwise it leaves them holding the caller's values and
        ''' returns False.
        ''' </summary>
        Private Shared Function GetBiz32Data(ByVal headerrow As DataRow, ByRef EntCod As String, ByRef BesCod As String, ByRef Dep001Cod As String, ByRef Dep002Cod As String, ByRef kamotsuShohinCode As String, ByRef LabelPrintShohinCode As String, ByRef LblPrtMemberPytMtdCod As String, ByRef LbrCorCod As String, ByRef LbrOBsCod As String) As Boolean

            ' Working on copies means each ByRef argument is written only at the end. If reading a
            ' column throws, the caller's variables are left unchanged.
            Dim vEntCod As String = EntCod
            Dim vBesCod As String = BesCod
            Dim vDep001Cod As String = Dep001Cod
            Dim vDep002Cod As String = Dep002Cod
            Dim vkamotsuShohinCode As String = kamotsuShohinCode
            Dim vLabelPrintShohinCode As String = LabelPrintShohinCode
            Dim vLblPrtMemberPytMtdCod As String = LblPrtMemberPytMtdCod
            Dim vLbrCorCod As String = LbrCorCod
            Dim vLbrOBsCod As String = LbrOBsCod

            Dim GetOk As Boolean = False

            'インスタンスの作成
            Dim mlitem As T070DpcPlnTrxHer.T070DpcPlnTrxData = T070DpcPlnTrxHer.CreateTransactionStructure(headerrow)

            Dim mMyDpcemstbl As DataRow = Nothing '郵便指定物データマスタから取得した1レコード
            Dim dtLblPrtCst As DataTable = Nothing   '営業所顧客管理マスタより取得したデータ
            Dim Biz32Bukken As String = String.Empty

            Select Case mlitem.Head.input_kbn
                ' This covers input values "1" to "4", whereas SelectPrintNoDropDownItems looks up
                ' the sender only for "1", "3", "5" and "7".
                Case "1", "2", "3", "4" '初期入力,変更入力,受取/取替入力,訂正入力
                    '032差出人顧客情報検索処理
                    GetOk = BizCommon.GetDaibikiKbnStandard(mlitem, mMyDpcemstbl, dtLblPrtCst, Biz32Bukken, BizCommon.GETKIND.BIZ32)

                Case "5" '集荷書き込み入力
                    GetOk = BizCommon.GetDaibikiKbnSyukka(mlitem, mMyDpcemstbl, dtLblPrtCst, Biz32Bukken, BizCommon.GETKIND.BIZ32)

                Case "7" '印刷ラベル再印刷
                    Dim dtFullDptCg As New DataTable   '支店取得データ
                    ' For input "7", the choice here is made on the header's syuka_renkei_kbn, not
                    ' on the member link table. Any other value leaves GetOk False.
                    Select Case mlitem.Head.syuka_renkei_kbn    'syuka_renkei_kbn

                        Case "1"
                            GetOk = BizCommon.GetDaibikiKbnShitenCyokusetsu(mlitem, mMyDpcemstbl, dtLblPrtCst, dtFullDptCg, Biz32Bukken, BizCommon.GETKIND.BIZ32)

                        Case "2"
                            Dim dtAllBsh As New DataTable    '全国支店取得サブルーチン戻り値
                            GetOk = BizCommon.GetDaibikiKbnZenkoku(mlitem, mMyDpcemstbl, dtLblPrtCst, dtFullDptCg, dtAllBsh, Biz32Bukken, BizCommon.GETKIND.BIZ32)

                    End Select

            End Select

            ' Every field is read from the first customer row, including the work office codes,
            ' even for the input "7" paths. The lookup must supply that row whenever it returns
            ' True.
            If GetOk = True Then
                vEntCod = dtLblPrtCst.Rows(0).Item("fpd_ent_cod").ToString
                vBesCod = dtLblPrtCst.Rows(0).Item("fpd_bes_cod").ToString
                vDep001Cod = dtLblPrtCst.Rows(0).Item("fpd_dep001_cod").ToString
                vDep002Cod = dtLblPrtCst.Rows(0).Item("fpd_dep002_cod").ToString
                ' The two product codes come from the specified-item master row that the lookup
                ' returns, so that row must be set whenever GetOk is True.
                vkamotsuShohinCode = mMyDpcemstbl.Item("kamotsu_shohin_cd").ToString
                vLabelPrintShohinCode = mMyDpcemstbl.Item("label_print_shohin_cd").ToString
                vLblPrtMemberPytMtdCod = dtLblPrtCst.Rows(0).Item("fpd_LblPrtMemberPytMtdCod").ToString

                vLbrCorCod = dtLblPrtCst.Rows(0).Item("fd_LbrCorCod").ToString
                vLbrOBsCod = dtLblPrtCst.Rows(0).Item("fd_LbrOBsCod").ToString

            End If

            ' All nine outputs are written together, so after a normal return the caller holds
            ' either all looked-up values or all of its original ones.
            EntCod = vEntCod
            BesCod = vBesCod
            Dep001Cod = vDep001Cod
            Dep002Cod = vDep002Cod
            kamotsuShohinCode = vkamotsuShohinCode
            LabelPrintShohinCode = vLabelPrintShohinCode
            LblPrtMemberPytMtdCod = vLblPrtMemberPytMtdCod
            LbrCorCod = vLbrCorCod
            LbrOBsCod = vLbrOBsCod

            Return GetOk
        End Function

    End Class
End Namespace
