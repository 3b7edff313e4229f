' Works out the cash-on-delivery grouping kubun (DaibikiMatomeKb) for one shipment record, in
' variants that differ in whose member IDs are used and which dictionary supplies the customer
' codes. It also backs up the database and checks COD amounts against limits from code list 56.
' Each kubun method first resets its ByRef outputs and reads the member dictionary row. It then
' derives a provisional grouping value from FarClcPbyFlg, the PodStg matome_use setting, yubin_sbt
' and BIZ32, and uses that value as part of the key that finds label_print_shohin_cd. That product
' code selects the member product dictionary row, whose ent/bes codes are checked through
' FindByPrimaryKeyB (payment method "1" only) and then FindByPrimaryKeyK, where PodCrcUtlFlg
' decides whether grouping "2" stands. BackUpDatabase copies Access files or runs a SQL Server
' backup through BackUpDB, copies the printform folder and records the run in T070MstBkupRestore.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports System.IO
Imports System.Text


Namespace Biz

''' <summary>
''' Holds no fields: every member is Shared and works only on its arguments and on the lookups it
''' calls, so nothing carries over between calls and they can be made in any order.
''' </summary>
Public Class BizCommon

    Public Const INPUT_PATTERN_CODE_YOYAKU_UNYO As String = "1"

    ''' <summary>
    ''' BIZ32 is the only value compared in this class. With it, a daibiki_sbt of exactly "0" forces
    ''' the grouping value to "0". The final checks then either return True with kubun "0" or, when
    ''' PodCrcUtlFlg refuses grouping, return True without writing DaibikiMatomeKb.
    ''' </summary>
    Public Enum GETKIND
        NOMAL = 0
        BIZ32 = 1
        ' Kinds the callers pass that have no rule of their own: each works as NOMAL.
        Normal = NOMAL
        SHUBETSU = NOMAL
        KBN = NOMAL
        Update = NOMAL
        Unchin = NOMAL
        Sashidashimoto = NOMAL
        Touroku = NOMAL
        tsujo = NOMAL
        daibikiNaraTtuduke = NOMAL
        daibiki_sbt = NOMAL
        scheduled_delivery_date = NOMAL
        FIND = NOMAL
        INSERT = NOMAL
    End Enum


    ''' <summary>
    ''' 代引き区分計算（基準版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnStandard(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                    , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable _
                    , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean

        ' Standard entry point: no product code and Mst False, so a matome_use of "0" downgrades
        ' grouping "2" to "1" before the product key is built.
        Return _GetDaibikiKbnStandard(DpcPlnTrxHerData, String.Empty, ConvrnPslClaCgoPdt, MemberFar _
           , DaibikiMatomeKb, type, False)

    End Function

    ''' <summary>
    ''' 代引き区分計算（基準版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="FarMotCd">商品コード</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnStandardUser(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                    , ByVal FarMotCd As String _
                    , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable _
                    , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean

        ' User variant with a product code: FarMotCd narrows the member product dictionary lookup,
        ' and Mst True keeps grouping "2" even when matome_use is "0".
        Return _GetDaibikiKbnStandard(DpcPlnTrxHerData, FarMotCd, ConvrnPslClaCgoPdt, MemberFar _
           , DaibikiMatomeKb, type, True)
    End Function


    ''' <summary>
    ''' 代引き区分計算（基準版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnStandardUser(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                    , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable _
                    , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean

        ' Same as the overload above, except that an empty product code goes to the member product
        ' dictionary lookup while Mst stays True.
        Return _GetDaibikiKbnStandard(DpcPlnTrxHerData, String.Empty, ConvrnPslClaCgoPdt, MemberFar _
           , DaibikiMatomeKb, type, True)

    End Function


    ''' <summary>
    ''' 代引き区分計算（基準版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="FarMotCd">商品コード</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Private Shared Function _GetDaibikiKbnStandard(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                    , ByVal FarMotCd As String _
                    , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable _
                    , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL, _
                    Optional ByVal Mst As Boolean = False) As Boolean

        ' The product row and member table are reset first, so an early False leaves
        ' ConvrnPslClaCgoPdt as Nothing and MemberFar empty rather than holding the caller's
        ' earlier values. DaibikiMatomeKb is not reset and keeps the caller's value on every False
        ' return.
        ConvrnPslClaCgoPdt = Nothing
        MemberFar = New DataTable

        Dim MemberRow As DataRow
        Dim LblPrtMemberPytMtdCod As String
        Dim PodStg_MtmCctPstUse As String

        Dim osw_syuka_tanen_code As String
        Dim label_print_shohin_cd As String
        Dim bes_cod As String
        Dim ent_cod As String
        Dim dep001_cod As String
        Dim dep002_cod As String

        ' Each ID is passed as "" when null. Without a member row there is no flag to derive a
        ' grouping from, so the method stops with False.
        MemberRow = T070MemberFarDic.GetRowData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                            ""),  Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                            ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                            ""))
        If MemberRow Is Nothing Then
            Return False
        End If


        ' Grouping starts at "2" only for members with FarClcPbyFlg "1". Later steps override in
        ' order: matome_use "0" gives "1", a registered yubin_sbt gives "1", then BIZ32 with
        ' daibiki_sbt "0" gives "0". Example: FarClcPbyFlg "1", matome_use "1", blank yubin_sbt
        ' and type NOMAL end at "2".
        If Core.ReplaceNullValueAsString(MemberRow.Item("FarClcPbyFlg"), "").Trim = "1" Then

            PodStg_MtmCctPstUse = "2"

            Dim PodStgTable As DataTable = T070PodStg.GetPodStgList(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""))

            ' A grouping member with no PodStg settings row cannot be resolved, so it returns
            ' False before any product lookup.
            If PodStgTable.Rows.Count = 0 Then
                Return False
            End If


            ' Only the first PodStg row is read. With Mst True the downgrade is skipped. Example:
            ' FarClcPbyFlg "1" and matome_use "0" stay "2" for the User overloads but become "1"
            ' for GetDaibikiKbnStandard.
            If Byd.Connection.DBHelper.GetString(PodStgTable.Rows(0).Item("matome_use")).Equals("0") Then

                '商品でのまとめＯＦＦの場合
                '1：個別　2：まとめ
                If Not Mst Then
                    PodStg_MtmCctPstUse = "1" '監査マスタの場合は
                End If
            End If

        Else

            ' Members without FarClcPbyFlg "1" are individual from the start; only the BIZ32 rule
            ' below can change that, to "0".
            PodStg_MtmCctPstUse = "1"

        End If


        '郵便種別が書留、本人限定受取は「1：個別」
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "" _
            AndAlso Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "0" Then
            ' yubin_sbt is read here as the key below reads it, so Nothing or blank counts as "0"
            ' and does not force "1".
            PodStg_MtmCctPstUse = "1"
        End If

        ' daibiki_sbt is compared untrimmed here, while the product key below trims it. The "0"
        ' set here overrides every earlier value, including the yubin_sbt rule.
        If type = GETKIND.BIZ32 Then

            If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                PodStg_MtmCctPstUse = "0"
            End If

        End If


        'Bizcode取得のため
        osw_syuka_tanen_code = "0"
        ' Slashes are stripped before the blank test, so a field holding only separators such as
        ' "//" counts as empty and keeps the flag at "0"; any other content sets "1".
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.fukurosyuka_ymd, "").Replace("/", "").Trim <> "" Then
            osw_syuka_tanen_code = "1"
        End If

        'Bizcode
        ConvrnPslClaCgoPdt = T070ConvrnPslClaCgoPdt.FindByPrimaryKey(If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                      "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                         "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                                               "0").Trim), osw_syuka_tanen_code, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                   "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                   " ").Trim = "", " ", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                               " ").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                             "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                                               "0").Trim), PodStg_MtmCctPstUse, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                                               "0").Trim))


        ' The product key has fifteen parts. Each blank or null field becomes "0", except
        ' haitatsushitei_yobi_sbt, which becomes a single space. The grouping value is the
        ' fourteenth part, so changing the grouping can select a different product row. When no
        ' row matches, the method returns False.
        If Not ConvrnPslClaCgoPdt Is Nothing Then
            label_print_shohin_cd = Byd.Connection.DBHelper.GetString(ConvrnPslClaCgoPdt.Item("label_print_shohin_cd"))
        Else
            Return False
        End If

        ' Keyed by the member IDs, FarMotCd and the label product code just read. A Nothing or
        ' empty result returns False, which leaves MemberFar holding that result for the caller.
        Dim clsT070MemberFarPdtDic As New T070MemberFarPdtDic
        MemberFar = clsT070MemberFarPdtDic.GetMemberFarPdtDicDataFar(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                       ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""), FarMotCd, label_print_shohin_cd)
        If MemberFar Is Nothing Then
            Return False
        ElseIf MemberFar.Rows.Count = 0 Then
            Return False
        End If


        ' Only the first dictionary row is used. ToString turns DBNull into "", so a null payment
        ' method code skips the FindByPrimaryKeyB path and goes straight to FindByPrimaryKeyK.
        LblPrtMemberPytMtdCod = MemberFar.Rows(0).Item("fpd_LblPrtMemberPytMtdCod").ToString
        ent_cod = MemberFar.Rows(0).Item("fpd_ent_cod").ToString
        bes_cod = MemberFar.Rows(0).Item("fpd_bes_cod").ToString
        dep001_cod = MemberFar.Rows(0).Item("fpd_dep001_cod").ToString
        dep002_cod = MemberFar.Rows(0).Item("fpd_dep002_cod").ToString

        ' Payment method "1" tries the FindByPrimaryKeyB customer table first. If that table has
        ' no row, or grouping is "2" but its PodCrcUtlFlg is not "1", control falls through to the
        ' FindByPrimaryKeyK check below.
        If LblPrtMemberPytMtdCod = "1" Then

            'MEMBER_ID   は 会員ファームの受取オプションより取得する。
            'ENT_COD     は Bizcode マスタからの取得。
            'BES_COD     は Bizcode マスタからの取得。
            'DEP001_COD  は 会員ファームの受取オプションより取得する。
            'DEP002_COD  は 会員ファームの受取オプションより取得する。

            Dim T030MstmbrTbl As DataTable

            T030MstmbrTbl = T030CmnSpayCstmerMst.FindByPrimaryKeyB(ent_cod, bes_cod)

            If T030MstmbrTbl.Rows.Count > 0 Then

                'グループコードで一件検索し、代引きまとめ対象ならばカード発行へ
                'まとめ対象でなければ、お客様マスタ検索処理へ
                If type = GETKIND.BIZ32 Then

                    ' BIZ32 with daibiki_sbt "0" returns kubun "0" as soon as a B row exists,
                    ' before PodCrcUtlFlg is read.
                    If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                        DaibikiMatomeKb = "0"
                        Return True
                    End If

                End If


                ' Grouping "2" stands only where the customer row's PodCrcUtlFlg is "1". The Else
                ' branch only ever sees "1", because a "0" grouping implies BIZ32 with daibiki_sbt
                ' "0", which has already returned.
                If PodStg_MtmCctPstUse = "2" Then
                    If T030MstmbrTbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                        DaibikiMatomeKb = PodStg_MtmCctPstUse
                        Return True 'カード代引き
                    End If
                Else

                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                    Return True 'カード代引き

                End If

            End If

        End If

        Dim T030Mst_Hamm_Tbl As DataTable

        ' Reached when the payment method is not "1" or the B path did not return. It uses the
        ' same ent/bes codes, and an empty result returns False, so the shipment needs a K row
        ' unless the B path already succeeded.
        T030Mst_Hamm_Tbl = T030CmnSpayCstmerMst.FindByPrimaryKeyK(ent_cod, bes_cod)

        If T030Mst_Hamm_Tbl.Rows.Count = 0 Then
            Return False
        Else

            If type = GETKIND.BIZ32 Then

                If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                    DaibikiMatomeKb = "0"
                    Return True
                End If

            End If

            ' A refused "2" is final here: NOMAL callers get False, while BIZ32 gets True with
            ' DaibikiMatomeKb left as passed in. Example: grouping "2", K PodCrcUtlFlg "0" and
            ' type NOMAL give False.
            If PodStg_MtmCctPstUse = "2" Then

                If T030Mst_Hamm_Tbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                Else
                    If type = GETKIND.BIZ32 Then

                        Return True

                    End If
                    Return False


                End If

            Else

                ' Only "1" reaches this assignment, since "0" returned above under BIZ32.
                DaibikiMatomeKb = PodStg_MtmCctPstUse

            End If
        End If

        ' The K path ends here with DaibikiMatomeKb set to "2" (flag accepted) or "1".
        Return True

    End Function

    ''' <summary>
    ''' 代引き区分計算（出荷版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnSyukka(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                     , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable _
                     , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean

        ' The shipping variant reads the member dictionary and product dictionary with the saki_
        ' IDs but the PodStg settings with the com_ IDs. The grouping flag and the matome_use
        ' setting can therefore come from different members.
        ConvrnPslClaCgoPdt = Nothing
        MemberFar = New DataTable

        Dim MemberRow As DataRow
        Dim LblPrtMemberPytMtdCod As String
        Dim PodStg_MtmCctPstUse As String

        Dim osw_syuka_tanen_code As String
        Dim label_print_shohin_cd As String
        Dim bes_cod As String
        Dim ent_cod As String
        Dim dep001_cod As String
        Dim dep002_cod As String

        ' A missing saki_ member row returns False with the outputs already reset.
        MemberRow = T070MemberFarDic.GetRowData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_login_user_id, _
                                                           ""))
        If MemberRow Is Nothing Then
            Return False
        End If


        If Core.ReplaceNullValueAsString(MemberRow.Item("FarClcPbyFlg"), "").Trim = "1" Then

            PodStg_MtmCctPstUse = "2"

            ' The settings row is looked up by the com_ IDs even though the flag above came from
            ' the saki_ member row.
            Dim PodStgTable As DataTable = T070PodStg.GetPodStgList(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""))

            If PodStgTable.Rows.Count = 0 Then
                Return False
            End If


            ' This variant has no Mst switch: matome_use "0" always downgrades "2" to "1".
            If Byd.Connection.DBHelper.GetString(PodStgTable.Rows(0).Item("matome_use")).Equals("0") Then

                '商品でのまとめＯＦＦの場合
                '1：個別　2：まとめ
                PodStg_MtmCctPstUse = "1"

            End If

        Else

            PodStg_MtmCctPstUse = "1"

        End If

        '郵便種別が書留、本人限定受取は「1：個別」
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "" _
            AndAlso Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "0" Then
            ' Any yubin_sbt other than blank or "0" makes the shipment individual, as in the
            ' standard variant.
            PodStg_MtmCctPstUse = "1"
        End If

        If type = GETKIND.BIZ32 Then

            If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                ' Same BIZ32 rule: daibiki_sbt exactly "0" gives grouping "0", which later returns
                ' True with kubun "0" once a customer row exists.
                PodStg_MtmCctPstUse = "0"
            End If

        End If

        'Bizcode取得のため
        osw_syuka_tanen_code = "0"
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.fukurosyuka_ymd, "").Replace("/", "").Trim <> "" Then
            ' Same date rule as the standard variant: only a field that is blank after removing
            ' "/" keeps the flag at "0".
            osw_syuka_tanen_code = "1"

        End If

        'Bizcode
        ConvrnPslClaCgoPdt = T070ConvrnPslClaCgoPdt.FindByPrimaryKey(If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                      "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                         "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                                               "0").Trim), osw_syuka_tanen_code, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                   "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                   " ").Trim = "", " ", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                               " ").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                             "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                                               "0").Trim), PodStg_MtmCctPstUse, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                                               "0").Trim))


        ' The key built above matches the standard variant part for part, grouping value included.
        ' No match returns False.
        If Not ConvrnPslClaCgoPdt Is Nothing Then
            label_print_shohin_cd = Byd.Connection.DBHelper.GetString(ConvrnPslClaCgoPdt.Item("label_print_shohin_cd"))
        Else
            Return False
        End If

        Dim clsT070MemberFarPdtDic As New T070MemberFarPdtDic
        ' Uses GetMemberFarPdtDicData, which has no product-code filter, keyed by the saki_ IDs
        ' and the label product code. Nothing or no rows returns False.
        MemberFar = clsT070MemberFarPdtDic.GetMemberFarPdtDicData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.saki_login_user_id, _
                                                           ""), label_print_shohin_cd)
        If MemberFar Is Nothing Then
            Return False
        ElseIf MemberFar.Rows.Count = 0 Then
            Return False
        End If


        ' The first row supplies both the payment method and the ent/bes codes used by both
        ' customer lookups below.
        LblPrtMemberPytMtdCod = MemberFar.Rows(0).Item("fpd_LblPrtMemberPytMtdCod").ToString
        ent_cod = MemberFar.Rows(0).Item("fpd_ent_cod").ToString
        bes_cod = MemberFar.Rows(0).Item("fpd_bes_cod").ToString
        dep001_cod = MemberFar.Rows(0).Item("fpd_dep001_cod").ToString
        dep002_cod = MemberFar.Rows(0).Item("fpd_dep002_cod").ToString

        If LblPrtMemberPytMtdCod = "1" Then

            'MEMBER_ID   は 会員ファームの受取オプションより取得する。
            'ENT_COD     は Bizcode マスタからの取得。
            'BES_COD     は Bizcode マスタからの取得。
            'DEP001_COD  は 会員ファームの受取オプションより取得する。
            'DEP002_COD  は 会員ファームの受取オプションより取得する。

            Dim T030MstmbrTbl As DataTable

            ' Same B-then-K order as the standard variant. A B row with grouping "1" returns at
            ' once, while a B row refusing "2" falls through to K.
            T030MstmbrTbl = T030CmnSpayCstmerMst.FindByPrimaryKeyB(ent_cod, bes_cod)

            If T030MstmbrTbl.Rows.Count > 0 Then

                'グループコードで一件検索し、代引きまとめ対象ならばカード発行へ
                'まとめ対象でなければ、お客様マスタ検索処理へ
                If type = GETKIND.BIZ32 Then

                    If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                        DaibikiMatomeKb = "0"
                        Return True
                    End If

                End If

                If PodStg_MtmCctPstUse = "2" Then
                    If T030MstmbrTbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                        DaibikiMatomeKb = PodStg_MtmCctPstUse
                        Return True 'カード代引き
                    End If
                Else

                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                    Return True 'カード代引き

                End If

            End If

        End If

        Dim T030Mst_Hamm_Tbl As DataTable

        T030Mst_Hamm_Tbl = T030CmnSpayCstmerMst.FindByPrimaryKeyK(ent_cod, bes_cod)

        ' No K row returns False, even when the B lookup found a row that refused grouping.
        If T030Mst_Hamm_Tbl.Rows.Count = 0 Then
            Return False
        Else

            If type = GETKIND.BIZ32 Then

                If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                    DaibikiMatomeKb = "0"
                    Return True
                End If

            End If

            ' NOMAL gets False when the K row refuses "2"; BIZ32 gets True with DaibikiMatomeKb
            ' unchanged.
            If PodStg_MtmCctPstUse = "2" Then

                If T030Mst_Hamm_Tbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                Else
                    If type = GETKIND.BIZ32 Then

                        Return True


                    End If
                    Return False


                End If

            Else

                DaibikiMatomeKb = PodStg_MtmCctPstUse

            End If
        End If

        ' Reached with DaibikiMatomeKb set to "2" or "1" by the K path.
        Return True

    End Function

    ''' <summary>
    ''' 代引き区分計算（支店直接版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="MemberBch">会員センター辞書テーブル。</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnShitenCyokusetsu(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                     , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable, _
ByRef MemberBch As DataTable _
                     , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean

        ' Three outputs are reset here because this variant also returns the branch linkage table
        ' in MemberBch.
        ConvrnPslClaCgoPdt = Nothing
        MemberFar = New DataTable
        MemberBch = New DataTable

        Dim MemberRow As DataRow
        Dim LblPrtMemberPytMtdCod As String
        Dim PodStg_MtmCctPstUse As String

        Dim osw_syuka_tanen_code As String
        Dim label_print_shohin_cd As String
        Dim bes_cod As String
        Dim ent_cod As String
        Dim dep001_cod As String
        Dim dep002_cod As String


        ' Member dictionary, PodStg settings and product dictionary all use the com_ IDs in this
        ' variant.
        MemberRow = T070MemberFarDic.GetRowData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                                       ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                                       ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                                       ""))
        If MemberRow Is Nothing Then
            Return False
        End If


        If Core.ReplaceNullValueAsString(MemberRow.Item("FarClcPbyFlg"), "").Trim = "1" Then

            PodStg_MtmCctPstUse = "2"

            Dim PodStgTable As DataTable = T070PodStg.GetPodStgList(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""))

            If PodStgTable.Rows.Count = 0 Then
                Return False
            End If


            ' No Mst switch: matome_use "0" always downgrades grouping to "1".
            If Byd.Connection.DBHelper.GetString(PodStgTable.Rows(0).Item("matome_use")).Equals("0") Then

                '商品でのまとめＯＦＦの場合
                '1：個別　2：まとめ
                PodStg_MtmCctPstUse = "1"

            End If

        Else

            PodStg_MtmCctPstUse = "1"

        End If

        '郵便種別が書留、本人限定受取は「1：個別」
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "" _
            AndAlso Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "0" Then
            ' A registered or other non-"0" yubin_sbt forces individual handling before the BIZ32
            ' rule is applied.
            PodStg_MtmCctPstUse = "1"
        End If

        If type = GETKIND.BIZ32 Then
            If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                PodStg_MtmCctPstUse = "0"
            End If
        End If

        'Bizcode取得のため
        osw_syuka_tanen_code = "0"
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.fukurosyuka_ymd, "").Replace("/", "").Trim <> "" Then
            osw_syuka_tanen_code = "1"
        End If

        'Bizcode
        ConvrnPslClaCgoPdt = T070ConvrnPslClaCgoPdt.FindByPrimaryKey(If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                       "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                     "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                       "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                           "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                                              "0").Trim), osw_syuka_tanen_code, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                           "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                           "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                           "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                       "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                  "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                              "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                  " ").Trim = "", " ", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                              " ").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                                              "0").Trim), PodStg_MtmCctPstUse, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                       "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                                              "0").Trim))


        ' The product key is built exactly as in the standard variant. No match returns False
        ' before any dictionary is read.
        If Not ConvrnPslClaCgoPdt Is Nothing Then
            label_print_shohin_cd = Byd.Connection.DBHelper.GetString(ConvrnPslClaCgoPdt.Item("label_print_shohin_cd"))
        Else
            Return False
        End If

        Dim clsT070MemberFarPdtDic As New T070MemberFarPdtDic
        ' Only the payment method code is taken from this table in this variant; the customer
        ' codes come from MemberBch below.
        MemberFar = clsT070MemberFarPdtDic.GetMemberFarPdtDicData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                                      ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                                      ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""), label_print_shohin_cd)
        If MemberFar Is Nothing Then
            Return False
        ElseIf MemberFar.Rows.Count = 0 Then
            Return False
        End If


        LblPrtMemberPytMtdCod = MemberFar.Rows(0).Item("fpd_LblPrtMemberPytMtdCod").ToString

        '支店直接の場合は会員センター辞書テーブルからコード引き継ぎ
        Dim clsT070MemberBchShpLnkageDic As New T070MemberBchShpLnkageDic
        ' GetBizCodeChoku is keyed by the member IDs, the label product code and lin_shop_nm, so
        ' the ent/bes codes depend on the shop name.
        MemberBch = clsT070MemberBchShpLnkageDic.GetBizCodeChoku(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                        ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                ""), label_print_shohin_cd, Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.lin_shop_nm, _
                                                ""))


        ' A Nothing or empty MemberBch returns False, even when the member product dictionary
        ' lookup succeeded.
        If MemberBch Is Nothing Then
            Return False
        ElseIf MemberBch.Rows.Count = 0 Then
            Return False
        End If

        ' Column names here lack the fpd_ prefix used by the member product dictionary. These four
        ' codes replace the MemberFar codes read by the other variants.
        ent_cod = MemberBch.Rows(0).Item("ent_cod").ToString
        bes_cod = MemberBch.Rows(0).Item("bes_cod").ToString
        dep001_cod = MemberBch.Rows(0).Item("dep001_cod").ToString
        dep002_cod = MemberBch.Rows(0).Item("dep002_cod").ToString


        If LblPrtMemberPytMtdCod = "1" Then

            'MEMBER_ID   は 会員ファームの受取オプションより取得する。
            'ENT_COD     は Bizcode マスタからの取得。
            'BES_COD     は Bizcode マスタからの取得。
            'DEP001_COD  は 会員ファームの受取オプションより取得する。
            'DEP002_COD  は 会員ファームの受取オプションより取得する。

            Dim T030MstmbrTbl As DataTable


            ' The customer lookups use the branch ent/bes codes, but otherwise follow the same
            ' B-then-K rules as the standard variant.
            T030MstmbrTbl = T030CmnSpayCstmerMst.FindByPrimaryKeyB(ent_cod, bes_cod)

            If T030MstmbrTbl.Rows.Count > 0 Then

                'グループコードで一件検索し、代引きまとめ対象ならばカード発行へ
                'まとめ対象でなければ、お客様マスタ検索処理へ
                If type = GETKIND.BIZ32 Then

                    If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                        DaibikiMatomeKb = "0"
                        Return True
                    End If

                End If


                If PodStg_MtmCctPstUse = "2" Then
                    If T030MstmbrTbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                        DaibikiMatomeKb = PodStg_MtmCctPstUse
                        Return True 'カード代引き
                    End If
                Else

                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                    Return True 'カード代引き

                End If

            End If

        End If


        Dim T030Mst_Hamm_Tbl As DataTable

        ' No K row for the branch codes returns False.
        T030Mst_Hamm_Tbl = T030CmnSpayCstmerMst.FindByPrimaryKeyK(ent_cod, bes_cod)

        If T030Mst_Hamm_Tbl.Rows.Count = 0 Then
            Return False
        Else

            If type = GETKIND.BIZ32 Then
                If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                    DaibikiMatomeKb = "0"
                    Return True
                End If
            End If

            ' A refused "2" gives False for NOMAL and True, with DaibikiMatomeKb unchanged, for
            ' BIZ32.
            If PodStg_MtmCctPstUse = "2" Then

                If T030Mst_Hamm_Tbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                Else
                    If type = GETKIND.BIZ32 Then

                        Return True

                    End If
                    Return False


                End If


            Else

                DaibikiMatomeKb = PodStg_MtmCctPstUse

            End If
        End If

        ' Reached with DaibikiMatomeKb set to "2" or "1".
        Return True

    End Function

    ''' <summary>
    ''' 代引き区分計算（全国版）
    ''' </summary>
    ''' <param name="DpcPlnTrxHerData">一覧データ</param>
    ''' <param name="ConvrnPslClaCgoPdt">コンビニ印字用荷物品</param>
    ''' <param name="MemberFar">会員仕分辞書</param>
    ''' <param name="MemberBch">会員センター辞書テーブル。</param>
    ''' <param name="ChrCod">担当コードテーブル。</param>
    ''' <param name="DaibikiMatomeKb">代引まとめ区分</param>
    ''' <param name="type">区分</param>
    ''' <returns>True：ｵｰｹｰ、False:現状未作成</returns>
    ''' <remarks></remarks>
    Public Shared Function GetDaibikiKbnZenkoku(ByVal DpcPlnTrxHerData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData _
                     , ByRef ConvrnPslClaCgoPdt As DataRow, ByRef MemberFar As DataTable, ByRef MemberBch As _
DataTable, ByRef ChrCod As DataTable _
                     , ByRef DaibikiMatomeKb As String, Optional ByVal type As GETKIND = GETKIND.NOMAL) As Boolean


        ' Four outputs are reset so that any False return leaves empty tables and no product row.
        ' ChrCod is the extra table this variant fills.
        ConvrnPslClaCgoPdt = Nothing
        MemberFar = New DataTable
        MemberBch = New DataTable
        ChrCod = New DataTable

        Dim MemberRow As DataRow
        Dim LblPrtMemberPytMtdCod As String
        Dim PodStg_MtmCctPstUse As String

        Dim osw_syuka_tanen_code As String
        Dim label_print_shohin_cd As String
        Dim bes_cod As String
        Dim ent_cod As String
        Dim dep001_cod As String
        Dim dep002_cod As String


        MemberRow = T070MemberFarDic.GetRowData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                                               ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                                               ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                                               ""))
        If MemberRow Is Nothing Then
            Return False
        End If


        ' The grouping value follows the same steps as the shipping and branch variants: flag,
        ' matome_use downgrade, yubin_sbt, then BIZ32.
        If Core.ReplaceNullValueAsString(MemberRow.Item("FarClcPbyFlg"), "").Trim = "1" Then

            PodStg_MtmCctPstUse = "2"

            Dim PodStgTable As DataTable = T070PodStg.GetPodStgList(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                           ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""))

            If PodStgTable.Rows.Count = 0 Then
                Return False
            End If


            If Byd.Connection.DBHelper.GetString(PodStgTable.Rows(0).Item("matome_use")).Equals("0") Then

                '商品でのまとめＯＦＦの場合
                '1：個別　2：まとめ
                PodStg_MtmCctPstUse = "1"

            End If

        Else

            PodStg_MtmCctPstUse = "1"

        End If

        '郵便種別が書留、本人限定受取は「1：個別」
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "" _
            AndAlso Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, "").Trim <> "0" Then
            PodStg_MtmCctPstUse = "1"
        End If

        If type = GETKIND.BIZ32 Then

            If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                PodStg_MtmCctPstUse = "0"
            End If

        End If

        'Bizcode取得のため
        osw_syuka_tanen_code = "0"
        If Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.fukurosyuka_ymd, "").Replace("/", "").Trim <> "" Then
            osw_syuka_tanen_code = "1"

        End If

        'Bizcode
        ConvrnPslClaCgoPdt = T070ConvrnPslClaCgoPdt.FindByPrimaryKey(If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                      "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.horei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                         "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.motochaku_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.daibiki_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kakitome_security_sbt, _
                                               "0").Trim), osw_syuka_tanen_code, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.kukoriyo_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.leisure_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                            "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.over_25kg_kbn, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsu_zon_shiteiyubin_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                   "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_sbt, _
                                               "0").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                   " ").Trim = "", " ", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.haitatsushitei_yobi_sbt, _
                                               " ").Trim), If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                             "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.jigyoshoshishobako_kbn, _
                                               "0").Trim), PodStg_MtmCctPstUse, If(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                        "0").Trim = "", "0", Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.yumail_spsiyo_kbn, _
                                               "0").Trim))


        If Not ConvrnPslClaCgoPdt Is Nothing Then
            label_print_shohin_cd = Byd.Connection.DBHelper.GetString(ConvrnPslClaCgoPdt.Item("label_print_shohin_cd"))
        Else
            Return False
        End If

        Dim clsT070MemberFarPdtDic As New T070MemberFarPdtDic
        ' As in the shipping variant, there is no product-code filter. The first row supplies the
        ' payment method and ent/bes codes used below.
        MemberFar = clsT070MemberFarPdtDic.GetMemberFarPdtDicData(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                                      ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
                                                                      ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                           ""), label_print_shohin_cd)
        If MemberFar Is Nothing Then
            Return False
        ElseIf MemberFar.Rows.Count = 0 Then
            Return False
        End If


        LblPrtMemberPytMtdCod = MemberFar.Rows(0).Item("fpd_LblPrtMemberPytMtdCod").ToString
        ent_cod = MemberFar.Rows(0).Item("fpd_ent_cod").ToString
        bes_cod = MemberFar.Rows(0).Item("fpd_bes_cod").ToString
        dep001_cod = MemberFar.Rows(0).Item("fpd_dep001_cod").ToString
        dep002_cod = MemberFar.Rows(0).Item("fpd_dep002_cod").ToString


        '全国の場合は会員センター辞書テーブルからコード引き継ぎ
        Dim clsT070MemberBchShpLnkageDic As New T070MemberBchShpLnkageDic
        ' GetBizCodeZen takes only the member IDs. Its table must have rows or the method returns
        ' False, but the ent/bes codes stay those read from MemberFar above.
        MemberBch = clsT070MemberBchShpLnkageDic.GetBizCodeZen(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_member_id, _
                                                        ""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.com_pc_id, _
""), Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.login_user_id, _
                                                         ""))


        ' ChrCod is looked up next from syuka_kokyaku_zip with "-" and "_" removed. An empty
        ' result is not checked, so it never makes the method fail.
        If MemberBch Is Nothing Then
            Return False
        ElseIf MemberBch.Rows.Count = 0 Then
            Return False
        End If


        '出荷元郵便番号から管轄支店コード.異動センターコードとる
        ChrCod = T021PostalZone.GetChrgCod(Core.ReplaceNullValueAsString(DpcPlnTrxHerData.Head.syuka_kokyaku_zip, _
                                                      "").Replace("-", "").Replace("_", ""))

        If LblPrtMemberPytMtdCod = "1" Then

            'MEMBER_ID   は 会員ファームの受取オプションより取得する。
            'ENT_COD     は Bizcode マスタからの取得。
            'BES_COD     は Bizcode マスタからの取得。
            'DEP001_COD  は 会員ファームの受取オプションより取得する。
            'DEP002_COD  は 会員ファームの受取オプションより取得する。

            Dim T030MstmbrTbl As DataTable

            ' The customer lookups and outcomes from here on match the standard variant, with type
            ' NOMAL and BIZ32 treated the same way.
            T030MstmbrTbl = T030CmnSpayCstmerMst.FindByPrimaryKeyB(ent_cod, bes_cod)

            If T030MstmbrTbl.Rows.Count > 0 Then

                'グループコードで一件検索し、代引きまとめ対象ならばカード発行へ
                'まとめ対象でなければ、お客様マスタ検索処理へ
                If type = GETKIND.BIZ32 Then

                    If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                        DaibikiMatomeKb = "0"
                        Return True
                    End If

                End If

                If PodStg_MtmCctPstUse = "2" Then
                    If T030MstmbrTbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                        DaibikiMatomeKb = PodStg_MtmCctPstUse
                        Return True 'カード代引き
                    End If
                Else

                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                    Return True 'カード代引き

                End If

            End If

        End If


        Dim T030Mst_Hamm_Tbl As DataTable

        ' No K row for these codes returns False.
        T030Mst_Hamm_Tbl = T030CmnSpayCstmerMst.FindByPrimaryKeyK(ent_cod, bes_cod)

        If T030Mst_Hamm_Tbl.Rows.Count = 0 Then
            Return False
        Else

            If type = GETKIND.BIZ32 Then
                If DpcPlnTrxHerData.Head.daibiki_sbt = "0" Then
                    DaibikiMatomeKb = "0"
                    Return True
                End If
            End If

            ' A refused "2" gives False for NOMAL and True, with DaibikiMatomeKb unchanged, for
            ' BIZ32.
            If PodStg_MtmCctPstUse = "2" Then

                If T030Mst_Hamm_Tbl.Rows(0).Item("PodCrcUtlFlg") = "1" Then
                    DaibikiMatomeKb = PodStg_MtmCctPstUse
                Else
                    If type = GETKIND.BIZ32 Then

                        Return True

                    End If
                    Return False

                End If

            Else

                DaibikiMatomeKb = PodStg_MtmCctPstUse

            End If
        End If

        ' Reached with DaibikiMatomeKb set to "2" or "1" by the K path.
        Return True

    End Function


    ''' <summary>
    ''' データベースのバックアップを行います。
    ''' </summary>
    ''' <param name="hs">特定のテーブル</param>
    ''' <returns>True：ｵｰｹｰ、False:バックアップ失敗</returns>
    ''' <remarks></remarks>
    Public Shared Function BackUpDatabase(ByVal hs As Hashtable) As Boolean

        Try

            ' Without a backup_path entry nothing is written and False is returned; hs is also the
            ' row data later stored in T070MstBkupRestore.
            If Not hs.ContainsKey("backup_path") Then
                Return False
            End If

            Dim backupPath As String = String.Empty
            ' The name is backup_path, a 17-digit timestamp down to milliseconds, an underscore,
            ' the machine ID and ".dmp". The millisecond stamp gives each run its own name.
            backupPath = hs("backup_path").ToString & "\" & Date.Now.ToString("yyyyMMddHHmmssfff") & "_" & Configuration.SystemContext.MachineId & ".dmp"

            Dim row As DataRow
            Dim filename As String

            ' This name is used as a folder: the Access copies and printform go inside it.
            If Not Directory.Exists(backupPath) Then
                Directory.CreateDirectory(backupPath)
            End If

            Dim curExecuteFullPath As String = Windows.Forms.Application.StartupPath
            ' With SQLType 0, each .accdb or .mdb file directly in the startup folder is copied
            ' into the backup folder under its own file name. The match is case-insensitive
            ' through ToLower, and subfolders are not searched.
            If Configuration.SystemContext.SysInfo.SQLType = 0 Then
                Dim files() As String = Directory.GetFiles(curExecuteFullPath)
                For Each filename In files
                    If filename.ToLower.EndsWith(".accdb") _
            Or filename.ToLower.EndsWith(".mdb") Then
                        FileCopy(filename, backupPath + "\" + filename.Substring(filename.LastIndexOf("\") + 1))
                    End If
                Next
            Else
                ' Any other SQLType runs a server backup. BackUpDB writes to the same path with
                ' ".bak" in place of ".dmp", beside the folder rather than inside it. On failure a
                ' message is shown and False is returned before printform is copied or the run
                ' recorded.
                If Not BackUpDB(backupPath) Then
                    Windows.Forms.MessageBox.Show(MessageManger.GetMessage("E0742019013") + "指定したフォルダにアクセス権限が無い可能性があります。バックアップ用のフォルダを作成して出力先フォルダを変更してください。", "エラー", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The printform folder under the startup directory is copied into the backup folder as
            ' printform when it exists; when it is absent this step is skipped.
            Dim orignalTempFolder As String = Path.Combine(curExecuteFullPath, "printform")
            backupPath = Path.Combine(backupPath, "printform")
            If Directory.Exists(orignalTempFolder) Then

                If Directory.Exists(backupPath) Then
                    Directory.CreateDirectory(backupPath)
                End If

                My.Computer.FileSystem.CopyDirectory(orignalTempFolder, backupPath)
            End If

            ' The run is recorded from the same Hashtable: an existing record is updated,
            ' otherwise one is inserted.
            row = Entity.T070MstBkupRestore.FindByPrimaryKey()
            If row IsNot Nothing Then
                Entity.T070MstBkupRestore.UpdateData(hs)
            Else
                Entity.T070MstBkupRestore.InsertData(hs)
            End If

        Catch ex As Exception
            ' A caught exception with a non-empty message returns False. A failure in any earlier
            ' step therefore ends the method without recording the run.
            If ex.Message <> String.Empty Then
                Return False
            End If
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs argCommand through cmd.exe /C with no window and returns its standard output. An empty
    ''' command returns "" without starting a process.
    ''' </summary>
    Private Shared Function Execute(ByVal argCommand As String, ByVal argSeconds As Integer) As String

        Dim str As String = String.Empty

        If argCommand <> String.Empty Then

            Dim proc As New Process()
            Dim startInfo As New ProcessStartInfo()

            startInfo.FileName = "cmd.exe"
            startInfo.Arguments = "/C " & argCommand

            startInfo.UseShellExecute = False
            startInfo.RedirectStandardInput = True
            startInfo.RedirectStandardOutput = True
            startInfo.CreateNoWindow = True
            proc.StartInfo = startInfo

            ' Any exception while starting or reading is swallowed, and the text read so far, ""
            ' when nothing was read, is returned.
            Try

                If proc.Start() Then
                    ' argSeconds 0 waits until the process exits; any other value is passed to
                    ' WaitForExit as a timeout, and standard output is read afterwards.
                    If argSeconds = 0 Then
                        proc.WaitForExit()
                    Else
                        proc.WaitForExit(argSeconds)
                    End If
                    str = proc.StandardOutput.ReadToEnd
                End If

            Catch ex As Exception

            End Try

        End If

        Return str

    End Function

    ''' <summary>
    ''' Returns True unless executing the statement throws an exception with a non-empty message.
    ''' </summary>
    Private Shared Function BackUpDB(ByVal argBackUpPath As String) As Boolean

        Dim ret As Boolean = True
        Dim sql As New StringBuilder
        Dim cmd As PreparedQuery = Nothing

        ' Builds BACKUP DATABASE LabelPrint TO DISK = path WITH INIT, and WITH INIT overwrites
        ' backup sets already in that file. The path is the caller's with its extension changed to
        ' .bak, passed through GetSqlCharForString before it goes into the statement.
        sql.Append(" BACKUP DATABASE ")
        sql.Append(" LabelPrint ")
        sql.Append(" TO DISK = " & SqlHelper.GetSqlCharForString(Path.ChangeExtension(argBackUpPath, "bak")))
        sql.Append(" WITH INIT ")

        Try
            cmd = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString())
            cmd.ExecuteNoQuery()
        Catch ex As Exception
            If ex.Message <> String.Empty Then
                ret = False
            End If
        Finally
            ' Disposed in Finally so the query is released whether the backup succeeds or throws.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Checks a COD amount against limits and returns False with errMessage set on the first rule
    ''' broken. Which limit applies depends on matome, the piece count and branch number, the
    ''' collection flag and rdoKakitome_security_sbt2.
    ''' </summary>
    Public Shared Function CheckShinadai(ByVal matome As String, ByVal chkHikikaekin_syuyaku_kbn As Boolean, ByVal yuso_kosu As String, ByVal yuso_kosu_eda_no As String, ByVal rdoKakitome_security_sbt2 As Boolean, ByVal Daibiki_shinadai_kingaku As Integer, ByRef errMessage As String) As Boolean

        ' Limits are CONSTANT01 of code list 56 rows CODE_NO 3 to 7. Each lookup takes the first
        ' match with no guard, so a missing row throws IndexOutOfRangeException.
        Dim dt As DataTable = T070SigStgMst.GetCodeList("56")

        ' matome "2" branches on the piece count; any other matome value uses only limits 6 and 7.
        If matome = "2" Then
            ' A piece count that is present and at least 1 takes the per-piece rules. A blank
            ' count or one below 1 falls to a single check against limit 3 or 4.
            If yuso_kosu <> String.Empty AndAlso Byd.Connection.DBHelper.GetDecimal(yuso_kosu) >= 1 Then
                ' Branch number 0 or 1 goes through the limit checks. Any other branch number only
                ' needs a non-zero amount.
                If Byd.Connection.DBHelper.GetDecimal(yuso_kosu_eda_no) = 1 OrElse Byd.Connection.DBHelper.GetDecimal(yuso_kosu_eda_no) = 0 Then
                    If chkHikikaekin_syuyaku_kbn = True Then
                        ' When collected, the total must not exceed limit 5. The per-piece share
                        ' must then not exceed limit 3, or limit 4 when rdoKakitome_security_sbt2
                        ' is True. Example: 30000 over 3 pieces is tested as 30000 against limit
                        ' 5, then 10000 against limit 3 or 4.
                        If Daibiki_shinadai_kingaku > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '5'")(0).Item("CONSTANT01")) Then
                            errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                            Return False
                        Else
                            If rdoKakitome_security_sbt2 = False Then
                                If (Daibiki_shinadai_kingaku / Byd.Connection.DBHelper.GetDecimal(yuso_kosu)) > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '3'")(0).Item("CONSTANT01")) Then
                                    errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                                    Return False
                                End If
                            Else
                                If (Daibiki_shinadai_kingaku / Byd.Connection.DBHelper.GetDecimal(yuso_kosu)) > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '4'")(0).Item("CONSTANT01")) Then
                                    errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                                    Return False
                                End If
                            End If
                        End If
                    Else
                        ' When not collected, the amount is per piece, so it is multiplied by the
                        ' count before the limit-5 test. Example: 10000 × 3 = 30000 is compared
                        ' with limit 5.
                        If (Daibiki_shinadai_kingaku * Byd.Connection.DBHelper.GetDecimal(yuso_kosu)) > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '5'")(0).Item("CONSTANT01")) Then
                            errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                            Return False
                        End If
                    End If
                Else
                    ' For other branch numbers only a zero amount is refused, and with message
                    ' E0742019030 rather than E0742019054.
                    If Daibiki_shinadai_kingaku = 0 Then
                        errMessage = MessageManger.GetMessage("E0742019030", "代金引換金額")
                        Return False
                    End If
                End If
            Else
                ' Without a usable piece count, the amount itself is tested against limit 3, or
                ' limit 4 when rdoKakitome_security_sbt2 is True.
                If rdoKakitome_security_sbt2 = False Then
                    If Daibiki_shinadai_kingaku > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '3'")(0).Item("CONSTANT01")) Then
                        errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                        Return False
                    End If
                Else
                    If Daibiki_shinadai_kingaku > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '4'")(0).Item("CONSTANT01")) Then
                        errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                        Return False
                    End If
                End If
            End If
        Else
            ' Ungrouped amounts use limit 6, or limit 7 when rdoKakitome_security_sbt2 is True.
            If rdoKakitome_security_sbt2 = False Then
                If Daibiki_shinadai_kingaku > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '6'")(0).Item("CONSTANT01")) Then
                    errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                    Return False
                End If
            Else
                If Daibiki_shinadai_kingaku > Byd.Connection.DBHelper.GetDecimal(dt.Select("CODE_NO = '7'")(0).Item("CONSTANT01")) Then
                    errMessage = MessageManger.GetMessage("E0742019054", "代金引換金額")
                    Return False
                End If
            End If
        End If

        ' errMessage is written only on failure, so it keeps its incoming value when True is
        ' returned.
        Return True

    End Function

End Class

End Namespace
