' Reads and writes rows of T070SepDefLdgShtMstHer, where each row is one branch (comprint_eda_no)
' of a print number (comprint_no), scoped to the current member, PC, login group and user taken
' from SystemContext. Every method builds its SQL text in a StringBuilder, inlining values through
' the SqlHelper formatting functions. It then creates a PreparedQuery, fills a DataTable or
' executes it, and disposes the query in Finally. Readers fall back to the DataAccess.GetInstance
' shared object when no DataAccess is passed. The write methods and HaitaHead always run on the
' DataAccess the caller supplies. GetMaxPrintEdaNo produces the next branch and copy numbers that
' the insert methods read from their Hashtable.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility


Namespace Entity
''' <summary>
''' All members are Shared and the class keeps no fields, so every call is independent and all state
''' lives in the database and SystemContext.
''' </summary>
Public Class T070SepDefLdgShtMstHer

   ''' <summary>
   ''' 初期表示データを抽出する
   ''' </summary>
   ''' <returns>初期表示データ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function GetInitData() As DataTable

      ' Returned empty, with no columns, if the query fills nothing.
      Dim rtnDt As New DataTable()

      Dim preQuery As PreparedQuery = Nothing
      Dim sql As New StringBuilder


      ' Produces one row per group of the user's rows sharing comprint_no, copy_no and report_nm.
      ' RM1 keeps each group's highest comprint_eda_no, RM2 counts rows per comprint_no and
      ' copy_no, and RM3 supplies the attributes of that highest branch. Example: print "A", copy
      ' 1, branches 1, 2 and 3 gives one row with comprint_eda_no 3, CNT 3, and edit_kbn, item_cnt
      ' and report_file_nm taken from branch 3.
      sql.AppendLine("SELECT                                ")
      sql.AppendLine("		RM1.report_nm as report_nm       ")
      sql.AppendLine("		,RM3.edit_kbn_nm AS edit_kbn_nm  ")
      sql.AppendLine("		,RM1.comprint_no AS  comprint_no ")
      sql.AppendLine("		,RM1.comprint_eda_no AS comprint_eda_no  ")
      sql.AppendLine("		,RM1.copy_no AS copy_no ")
      sql.AppendLine("		,RM3.report_file_nm AS report_file_nm ")
      sql.AppendLine("		,RM3.edit_kbn AS edit_kbn    ")
      sql.AppendLine("		,RM3.item_cnt AS item_cnt    ")
      ' RM2 groups without report_nm, so if one comprint_no and copy_no pair holds two report_nm
      ' values, both result rows carry the combined count.
      sql.AppendLine("		,RM2.CNT AS CNT    ")
      sql.AppendLine("FROM                                  ")
      sql.AppendLine("((                                     ")
      sql.AppendLine("SELECT                                ")
      sql.AppendLine("		rtrim(H.report_nm) as report_nm  ")
      sql.AppendLine("		,rtrim(H.comprint_no) AS  comprint_no")
      sql.AppendLine("		,MAX(H.comprint_eda_no) AS comprint_eda_no  ")
      sql.AppendLine("		,rtrim(H.copy_no) AS copy_no ")
      sql.AppendLine("FROM                                  ")
      sql.AppendLine("T070SepDefLdgShtMstHer AS  H          ")
      sql.AppendLine(" WHERE 1 = 1             ")
      ' The scope filter is repeated in each subquery because each one reads the table on its own.
      ' Dropping it from any one would mix in other users' rows.
      sql.AppendLine("AND H.com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND H.com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND H.login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND H.login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine(" GROUP BY")
      sql.AppendLine("    H.comprint_no")
      sql.AppendLine("   ,H.copy_no")
      sql.AppendLine("   ,H.report_nm")
      sql.AppendLine(") RM1                                ")
      sql.AppendLine("INNER JOIN (                         ")
      sql.AppendLine("SELECT                               ")
      sql.AppendLine("		rtrim(H.comprint_no) AS  comprint_no")
      sql.AppendLine("		,rtrim(H.copy_no) AS copy_no ")
      sql.AppendLine("	    ,COUNT(1) AS CNT   ")
      sql.AppendLine("FROM                                 ")
      sql.AppendLine("T070SepDefLdgShtMstHer AS  H         ")
      sql.AppendLine(" WHERE 1 = 1             ")
      sql.AppendLine("AND H.com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND H.com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND H.login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND H.login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine(" GROUP BY")
      sql.AppendLine("    H.comprint_no")
      sql.AppendLine("   ,H.copy_no")
      sql.AppendLine(") AS RM2                                 ")
      sql.AppendLine("ON  RM1.comprint_no =  RM2.comprint_no   ")
      sql.AppendLine("AND RM1.copy_no =  RM2.copy_no)   ")
      sql.AppendLine("LEFT OUTER JOIN                                     ")
      sql.AppendLine("(                                                   ")
      sql.AppendLine("SELECT                                              ")
      sql.AppendLine("		rtrim(KBN.code_nm) AS edit_kbn_nm              ")
      sql.AppendLine("		,rtrim(H.comprint_no) AS  comprint_no          ")
      sql.AppendLine("		,H.comprint_eda_no AS comprint_eda_no          ")
      sql.AppendLine("		,rtrim(H.edit_kbn) AS edit_kbn                 ")
      sql.AppendLine("	    ,rtrim(H.item_cnt) AS item_cnt                 ")
      sql.AppendLine("		,rtrim(H.report_file_nm) AS report_file_nm     ")
      sql.AppendLine("FROM                                                ")
      sql.AppendLine("T070SepDefLdgShtMstHer AS  H                        ")
      sql.AppendLine("LEFT OUTER JOIN T070CodMst  AS KBN                  ")
      sql.AppendLine("ON  H.edit_kbn =  KBN.code_no                       ")
      sql.AppendLine("WHERE 1 = 1                                         ")
      ' This condition on the outer-joined KBN sits in WHERE, so header rows whose edit_kbn has no
      ' code row of this category are excluded from RM3 altogether.
      sql.AppendLine("AND KBN.syscode1 = '変更種別'                        ")
      sql.AppendLine("AND H.com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND H.com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND H.login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND H.login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine(") AS  RM3                                           ")
      ' RM3 is matched on comprint_no and branch only, not copy_no, so the attributes come from
      ' whichever row holds that branch number.
      sql.AppendLine("ON RM1.comprint_no=RM3.comprint_no                  ")
      sql.AppendLine("AND RM1.comprint_eda_no = RM3.comprint_eda_no       ")
      ' The unqualified edit_kbn resolves to RM3, the only source with that column. Groups whose
      ' highest branch found no RM3 row get NULL here and are dropped from the result.
      sql.AppendLine(" where edit_kbn is not null ")
      sql.AppendLine(" ORDER BY")
      sql.AppendLine("    RM1.comprint_no")
      sql.AppendLine("   ,RM1.copy_no")

      Try

         ' No DataAccess parameter exists here, so the query always runs on the shared instance.
         preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString())
         preQuery.Fill(rtnDt)

      Catch ex As Exception
         ' The exception propagates to the caller, while Finally still disposes the query.
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return rtnDt

   End Function

   ''' <summary>
   ''' 区分より差込発時ヘッダマスターを抽出する
   ''' </summary>
   ''' <returns>検索データ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function SearchData(ByVal argPrintNo As String, ByVal argPrintEdaNo As String) As DataTable
      ' Passing Nothing makes the three-argument overload use DataAccess.GetInstance.
      Return SearchData(argPrintNo, argPrintEdaNo, Nothing)
   End Function
   ''' <summary>
   ''' 区分より差込発時ヘッダマスターを抽出する
   ''' </summary>
   ''' <param name="argPrintNo">発行番号</param>
   ''' <param name="argPrintEdaNo">発行枝番号</param>
   ''' <param name="dAccess"></param>
   ''' <returns>検索データ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function SearchData(ByVal argPrintNo As String, ByVal argPrintEdaNo As String, ByVal dAccess As Byd.Connection.DataAccess) As DataTable

      Dim rtnDt As New DataTable()

      Dim preQuery As PreparedQuery = Nothing
      Dim sql As New StringBuilder


      ' Returns every column, ordered by print number and then branch.
      sql.AppendLine("SELECT *                             ")
      sql.AppendLine("FROM                                 ")
      sql.AppendLine("T070SepDefLdgShtMstHer AS  H         ")
      sql.AppendLine(" WHERE 1 = 1             ")
      sql.AppendLine("AND H.com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND H.com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND H.login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND H.login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

      ' An empty string means "no filter" for either argument. Example: ("P1", "") returns every
      ' branch of P1 in the current scope, and ("", "") returns all of the user's rows. A Nothing
      ' argument throws NullReferenceException here instead.
      If Not argPrintNo.Equals("") Then
         sql.AppendLine("AND H.comprint_no =" + SqlHelper.GetSqlCharForString(argPrintNo))
      End If

      If Not argPrintEdaNo.Equals("") Then
         ' The branch number goes through GetSqlCharForNumber, the same helper this class uses for
         ' comprint_eda_no in every statement.
         sql.AppendLine("AND H.comprint_eda_no =" + SqlHelper.GetSqlCharForNumber(argPrintEdaNo))
      End If
      sql.AppendLine(" ORDER BY")
      sql.AppendLine("    H.comprint_no")
      sql.AppendLine("   ,H.comprint_eda_no")

      Try
         ' A caller-supplied DataAccess lets the read run on the same connection as the caller's
         ' other statements.
         If dAccess IsNot Nothing Then
            preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         Else
            preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString())
         End If
         preQuery.Fill(rtnDt)

      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return rtnDt

   End Function


   ''' <summary>
   ''' 発行枝番号を抽出する
   ''' </summary>
   ''' <param name="argPrintNo">発行番号</param>
   ''' <returns>検索データ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function GetMaxPrintEdaNo(ByVal argPrintNo As String) As String()
      ' Delegates with Nothing, so the shared DataAccess instance is used.
      Return GetMaxPrintEdaNo(argPrintNo, Nothing)
   End Function
   ''' <summary>
   ''' 発行枝番号を抽出する
   ''' </summary>
   ''' <param name="argPrintNo">発行番号</param>
   ''' <param name="dAccess"></param>
   ''' <returns>検索データ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function GetMaxPrintEdaNo(ByVal argPrintNo As String, ByVal dAccess As Byd.Connection.DataAccess) As String()

      Dim rtnDt As New DataTable()
      ' Declares three elements (indexes 0 to 2). Only indexes 0 and 1 are assigned below, so
      ' index 2 is always Nothing.
      Dim rtnData(2) As String
      Dim preQuery As PreparedQuery = Nothing
      Dim sql As New StringBuilder


      sql.AppendLine("SELECT                                ")
      ' Both values are one more than the current maximum within this print number and scope.
      ' Example: branches 1, 2 and 5 with copies 1, 1 and 2 return "6" and "3". The copy number is
      ' the maximum across all branches, not per branch.
      sql.AppendLine("		MAX(comprint_eda_no) + 1 AS comprint_eda_no")
      sql.AppendLine("		,MAX(copy_no) + 1 AS copy_no")
      sql.AppendLine("FROM                                  ")
      sql.AppendLine("T070SepDefLdgShtMstHer AS  H          ")
      sql.AppendLine(" WHERE 1 = 1             ")
      sql.AppendLine("AND H.com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND H.com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND H.login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND H.login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      ' Unlike SearchData, the print number is always filtered, so an empty argument matches only
      ' rows whose comprint_no equals the empty-string literal.
      sql.AppendLine("AND H.comprint_no =" + SqlHelper.GetSqlCharForString(argPrintNo))

      Try
         If dAccess IsNot Nothing Then
            preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         Else
            preQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString())
         End If
         preQuery.Fill(rtnDt)

         ' An aggregate without GROUP BY always returns one row. When no rows match, both MAX
         ' values are NULL, so ToString on DBNull yields empty strings rather than Nothing.
         If rtnDt.Rows.Count > 0 Then
            rtnData(0) = rtnDt.Rows(0).Item("comprint_eda_no").ToString()
            rtnData(1) = rtnDt.Rows(0).Item("copy_no").ToString()
         End If

      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return rtnData

   End Function

   ''' <summary>
   ''' レポートファイル名を取得する
   ''' </summary>
   ''' <param name="argComprintNo">発行番号</param>
   ''' <param name="argComprintEdaNo">発行番号枝番</param>
   ''' <returns>元レポートファイル名、差込発表レポートファイル名</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function GetReportFileName(ByVal argComprintNo As String, ByVal argComprintEdaNo As String) As DataTable

      Dim argRtnDt As New DataTable()

      Dim preQuery As PreparedQuery = Nothing
      Dim sql As New StringBuilder()

      ' Pairs the report file name from T070DefLdgShtMst (MOTO_RPX_NM) with the name stored on the
      ' header branch (SK_RPX_NM). One row is produced per matching T070DefLdgShtMst row for that
      ' comprint_no.
      sql.AppendLine("SELECT									    ")
      sql.AppendLine("		PM.report_file_nm AS  MOTO_RPX_NM       ")
      sql.AppendLine("		,PH.report_file_nm AS  SK_RPX_NM        ")
      sql.AppendLine("FROM                                         ")
      sql.AppendLine("		T070DefLdgShtMst AS PM                  ")
      sql.AppendLine("INNER JOIN T070SepDefLdgShtMstHer AS  PH     ")
      sql.AppendLine("		ON PM.comprint_no = PH.comprint_no      ")
      sql.AppendLine("WHERE PM.comprint_no =" + SqlHelper.GetSqlCharForString(argComprintNo))

      sql.AppendLine("AND PH.comprint_eda_no =" + SqlHelper.GetSqlCharForNumber(argComprintEdaNo))

      ' Only the header side is limited to the current scope; T070DefLdgShtMst is matched by print
      ' number alone.
      sql.AppendLine("AND PH.com_member_id     =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND PH.com_pc_id         =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND PH.login_group_id    =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND PH.login_user_id   =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

      Try
         preQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
         preQuery.Fill(argRtnDt)
      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return argRtnDt
   End Function

   ''' <summary>
   ''' データを新規登録する
   ''' </summary>
   ''' <param name="dAccess">データアクセス</param>
   ''' <param name="argParam">登録情報</param>
   ''' <returns>登録結果</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function SelectInsertHeadData(ByVal dAccess As Byd.Connection.DataAccess, _
                                                ByVal argParam As Hashtable) As Boolean
      ' Copies the existing branch sel_comprint_eda_no into a new row with an INSERT ... SELECT.
      ' Scope columns and comprint_no come from the source row. comprint_eda_no, report_nm,
      ' report_file_nm and copy_no come from argParam. If the source branch does not exist,
      ' nothing is inserted.
      Dim sql As New StringBuilder
      Dim preQuery As PreparedQuery = Nothing
      Dim _result As Boolean = False

      sql.AppendLine("INSERT INTO T070SepDefLdgShtMstHer")
      sql.AppendLine("(                                 ")
      sql.AppendLine("	com_member_id                    ")
      sql.AppendLine("	,com_pc_id                       ")
      sql.AppendLine("	,login_group_id                  ")
      sql.AppendLine("	,login_user_id                   ")
      sql.AppendLine("	,comprint_no                     ")
      sql.AppendLine("	,comprint_eda_no                 ")
      sql.AppendLine("	,report_nm                       ")
      sql.AppendLine("	,report_file_nm                  ")
      sql.AppendLine("	,edit_kbn                        ")
      sql.AppendLine("	,item_cnt                        ")
      sql.AppendLine("	,copy_no                         ")
      sql.AppendLine("	,ins_ymd                         ")
      sql.AppendLine("	,upd_ymd                         ")
      sql.AppendLine(")                                 ")
      sql.AppendLine("SELECT                            ")
      sql.AppendLine("	com_member_id                    ")
      sql.AppendLine("	,com_pc_id                       ")
      sql.AppendLine("	,login_group_id                  ")
      sql.AppendLine("	,login_user_id                   ")
      sql.AppendLine("	,comprint_no                     ")

      ' The Hashtable indexer returns Nothing for a missing key, so report_nm, report_file_nm and
      ' comprint_no must be present or the ToString calls throw before any SQL runs.
      sql.AppendLine(" ," + SqlHelper.GetSqlCharForNumber(argParam("comprint_eda_no")) + " AS comprint_eda_no")
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("report_nm").ToString()) + " AS report_nm ")
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("report_file_nm").ToString()) + "  AS report_file_nm")
      ' An empty edit_kbn is treated as absent, and the source row's value is copied instead.
      ' Example: argParam without edit_kbn or item_cnt keeps both values from the selected branch.
      If argParam.Contains("edit_kbn") AndAlso argParam("edit_kbn").ToString() <> String.Empty Then
         sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("edit_kbn").ToString()) + " AS edit_kbn ")
      Else
         sql.AppendLine("	,edit_kbn                        ")
      End If

      ' item_cnt is copied only when the key is missing or holds Nothing. An empty string is still
      ' passed to GetSqlCharForNumber, unlike edit_kbn above.
      If argParam("item_cnt") Is Nothing Then
         sql.AppendLine("	,item_cnt                        ")
      Else
         sql.AppendLine(" ," + SqlHelper.GetSqlCharForNumber(argParam("item_cnt")) + " AS item_cnt")
      End If

      sql.AppendLine(" ," + SqlHelper.GetSqlCharForNumber(argParam("copy_no")) + " AS copy_no")
      ' Both timestamps take the same ConvertSqlDate expression, so a copied row never inherits
      ' the source's dates.
      sql.AppendLine("	," + SqlHelper.ConvertSqlDate() + "AS ins_ymd ")
      sql.AppendLine("	," + SqlHelper.ConvertSqlDate() + "AS upd_ymd ")
      sql.AppendLine("FROM	T070SepDefLdgShtMstHer       ")
      sql.AppendLine("WHERE 1=1                         ")
      sql.AppendLine("AND com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine("AND comprint_no =" + SqlHelper.GetSqlCharForString(argParam("comprint_no").ToString()))
      ' Selects the branch being copied; comprint_eda_no in argParam is the new branch number, and
      ' sel_comprint_eda_no is the source.
      sql.AppendLine("AND comprint_eda_no =" + SqlHelper.GetSqlCharForNumber(argParam("sel_comprint_eda_no")))

      Try

         preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         preQuery.ExecuteNoQuery()
         ' True means only that the statement raised no exception; a source branch that matches
         ' nothing still returns True.
         _result = True
      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return _result

   End Function


   ''' <summary>
   ''' データを新規登録する
   ''' </summary>
   ''' <param name="dAccess">データアクセス</param>
   ''' <param name="argParam">登録情報</param>
   ''' <returns>登録結果</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function InsertHeadData(ByVal dAccess As Byd.Connection.DataAccess, _
                                                ByVal argParam As Hashtable) As Boolean
      ' Inserts a row built entirely from argParam and SystemContext. Every key used must be
      ' present: comprint_no, comprint_eda_no, report_nm, report_file_nm, edit_kbn, item_cnt and
      ' copy_no. A missing key makes ToString throw NullReferenceException.
      Dim sql As New StringBuilder
      Dim preQuery As PreparedQuery = Nothing
      Dim _result As Boolean = False

      sql.AppendLine("INSERT INTO T070SepDefLdgShtMstHer")
      sql.AppendLine("(                                 ")
      sql.AppendLine("	com_member_id                    ")
      sql.AppendLine("	,com_pc_id                       ")
      sql.AppendLine("	,login_group_id                  ")
      sql.AppendLine("	,login_user_id                   ")
      sql.AppendLine("	,comprint_no                     ")
      sql.AppendLine("	,comprint_eda_no                 ")
      sql.AppendLine("	,report_nm                       ")
      sql.AppendLine("	,report_file_nm                  ")
      sql.AppendLine("	,edit_kbn                        ")
      sql.AppendLine("	,item_cnt                        ")
      sql.AppendLine("	,copy_no                         ")
      sql.AppendLine("	,ins_ymd                         ")
      sql.AppendLine("	,upd_ymd                         ")
      sql.AppendLine(") VALUES(                         ")
      ' Values are appended in the same order as the column list above, so adding a column means
      ' adding its value at the matching position.
      sql.AppendLine(SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("comprint_no").ToString()))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForNumber(argParam("comprint_eda_no")))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("report_nm").ToString()))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("report_file_nm").ToString()))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("edit_kbn").ToString()))
      ' Here item_cnt goes through the string helper, whereas SelectInsertHeadData writes it with
      ' GetSqlCharForNumber.
      sql.AppendLine("	," + SqlHelper.GetSqlCharForString(argParam("item_cnt").ToString()))
      sql.AppendLine("	," + SqlHelper.GetSqlCharForNumber(argParam("copy_no").ToString()))
      sql.AppendLine("	," + SqlHelper.ConvertSqlDate())
      sql.AppendLine("	," + SqlHelper.ConvertSqlDate())
      sql.AppendLine(")       ")

      Try

         preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         preQuery.ExecuteNoQuery()
         _result = True
      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return _result

   End Function
   ''' <summary>
   ''' データを更新する
   ''' </summary>
   ''' <param name="dAccess">データアクセス</param>
   ''' <param name="argParam">登録情報</param>
   ''' <returns>登録結果</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function UpdateData(ByVal dAccess As Byd.Connection.DataAccess, _
                                                ByVal argParam As Hashtable) As Boolean
      ' Changes one branch identified by comprint_no and comprint_eda_no within the current scope,
      ' and always refreshes upd_ymd.
      Dim sql As New StringBuilder
      Dim preQuery As PreparedQuery = Nothing
      Dim _result As Boolean = False

      sql.AppendLine("UPDATE T070SepDefLdgShtMstHer ")
      sql.AppendLine("SET ")
      ' upd_ymd is always the first SET item, so every later item can begin with a comma whether
      ' or not item_cnt is included.
      sql.AppendLine("	upd_ymd              =" + SqlHelper.ConvertSqlDate())
      ' item_cnt is updated only when the key exists. A key that exists but holds Nothing throws
      ' at ToString.
      If argParam.ContainsKey("item_cnt") Then
         sql.AppendLine(" ,item_cnt             =" + SqlHelper.GetSqlCharForString(argParam("item_cnt").ToString()))
      End If
      ' edit_kbn is always written, so argParam must contain it even when only item_cnt changes.
      sql.AppendLine(" ,edit_kbn             =" + SqlHelper.GetSqlCharForString(argParam("edit_kbn").ToString()))
      sql.AppendLine("WHERE 1=1                         ")
      sql.AppendLine("AND com_member_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND com_pc_id =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND login_group_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND login_user_id =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
      sql.AppendLine("AND comprint_no =" + SqlHelper.GetSqlCharForString(argParam("comprint_no").ToString()))
      sql.AppendLine("AND comprint_eda_no =" + SqlHelper.GetSqlCharForNumber(argParam("comprint_eda_no")))

      Try

         preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         preQuery.ExecuteNoQuery()
         ' Returns True even when no row matched the key.
         _result = True
      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return _result

   End Function

   ''' <summary>
   ''' 既存データを物理削除する
   ''' </summary>
   ''' <param name="dAccess">データアクセス</param>
   ''' <param name="dr">更新情報</param>
   ''' <returns>更新結果</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function PhysicalDeleteHead(ByVal dAccess As Byd.Connection.DataAccess, _
                                                ByVal dr As DataRow) As Boolean

      ' Deletes one branch row of the current scope, using key values read from a DataRow. Rows
      ' from SearchData or GetInitData carry both comprint_no and comprint_eda_no columns.
      Dim sql As New StringBuilder
      Dim preQuery As PreparedQuery = Nothing
      Dim _result As Boolean = False

      sql.AppendLine("DELETE FROM T070SepDefLdgShtMstHer")
      sql.AppendLine("WHERE 1=1                         ")
      sql.AppendLine("AND com_member_id     =" + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
      sql.AppendLine("AND com_pc_id         =" + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
      sql.AppendLine("AND login_group_id    =" + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
      sql.AppendLine("AND login_user_id   =" + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))

      sql.AppendLine("AND comprint_no       =" + SqlHelper.GetSqlCharForString(dr("comprint_no")))
      sql.AppendLine("AND comprint_eda_no   =" + SqlHelper.GetSqlCharForNumber(dr("comprint_eda_no")))

      Try

         preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         preQuery.ExecuteNoQuery()
         _result = True
      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try

      Return _result

   End Function

   ''' <summary>
   ''' 仮割り当てされているかチェック
   ''' </summary>
   ''' <returns>チェックデータ</returns>
   ''' <remarks></remarks>
   Public Overloads Shared Function HaitaHead(ByVal dAccess As Byd.Connection.DataAccess, ByVal argPrintNo As String) As Boolean

      Dim preQuery As PreparedQuery = Nothing
      Dim sql As New StringBuilder
      Dim _result As Boolean = False

      ' Only when SQLType equals 1 is the lock statement issued. Any other value returns True
      ' without touching the database.
      If SystemContext.SysInfo.SQLType <> 1 Then
         Return True
      End If

      sql.AppendLine("SELECT * FROM T070SepDefLdgShtMstHer")
      ' XLOCK with HOLDLOCK takes exclusive locks that are held until the transaction on dAccess
      ' ends. Outside an open transaction, they are released as soon as the statement completes.
      sql.AppendLine("WITH(XLOCK,HOLDLOCK) ")
      sql.AppendLine("WHERE 1=1")
      ' No scope filter is applied here, so every row of this print number is locked, whichever
      ' member, PC or user owns it.
      sql.AppendLine(" AND comprint_no  =" + SqlHelper.GetSqlCharForString(argPrintNo))

      Try

         preQuery = dAccess.CreatePreparedQuery(sql.ToString())
         ' The selected rows are discarded; running the statement only acquires the locks. A
         ' blocked or failing lock surfaces as the rethrown exception rather than False.
         preQuery.ExecuteNoQuery()
         _result = True

      Catch ex As Exception
         Throw ex
      Finally
         If preQuery IsNot Nothing Then
            preQuery.Dispose()
         End If
      End Try
      Return _result
   End Function

End Class
End Namespace
