' Opens one of seven entry screens, optionally prefilled from master data, and hides itself while
' they run. One of three constructors sets the process mode, a screen type code and either
' nothing, for a new entry, or a data type plus a list of key dictionaries. InitializeForm reads
' those fields, may rewrite the screen type, builds a T070DpcPlnTrxData through one of the Set*
' lookups, and hands it to ShowForm. ShowForm keeps opening screens while each returns OK, passing
' on the type, page and data that screen leaves in RetVal. The parameterless constructor also
' reads the command line and fills the shared SystemContext identifiers before any screen opens.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Public Class MainForm
    Inherits BaseSubForm

    ''' <summary>
    ''' Passed unchanged to every screen ShowForm opens. Keeps 1 when the data-type constructor is
    ''' used; the parameterless constructor replaces it from the command line, and with no argument
    ''' it becomes 0.
    ''' </summary>
    Private ProcessMode As Integer = 1
    ''' <summary>
    ''' Screen type code that ShowForm maps to one of seven screens after left-padding it to two
    ''' digits. InitializeForm may rewrite 01 to 03 and 02 to 04 before the first screen opens.
    ''' </summary>
    Private Sbt As String = ""
    ''' <summary>
    ''' "0" opens the screen for a new entry with no data, and "1" builds initial data from DataType
    ''' and DicKey. It stays empty if SystemContext initialization fails. InitializeForm then takes
    ''' the data branch, where an empty DataType matches no case, so no screen opens.
    ''' </summary>
    Private Type As String = ""
    ''' <summary>
    ''' Selects the lookup: "1" by product code, "2" by customer sequence, "3" by delivery group
    ''' code, "4" from a list of kiji_nm texts.
    ''' </summary>
    Private DataType As String = ""
    ''' <summary>
    ''' Lookup keys from the caller. The product, customer and group lookups read only the first
    ''' entry, and SetKiji reads up to twelve entries.
    ''' </summary>
    Private DicKey As New List(Of Dictionary(Of String, String))

#Region "コンストラクタ"
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Default when no argument is given, so ProcessMode becomes 0 and Sbt stays empty.
        Dim args() As String = {"0"}
        If System.Environment.GetCommandLineArgs.Length > 1 Then
            ' Only the first real argument is used, because index 0 is the program path. It is
            ' split on commas, so "2,05" gives ProcessMode 2 and Sbt "05".
            args = System.Environment.GetCommandLineArgs(1).Split(","c)
        End If

        '###############################################
        '   起動時処理
        '###############################################
        '初期処理
        If Not Z01I01V01.Configuration.SystemContext.Initialize() Then
            ' Returning here skips the identifiers below and leaves ProcessMode 1, Sbt empty and
            ' Type empty.
            Exit Sub
        End If

        ' Fixed identifiers with trailing spaces to set widths: 8 characters here and 4 for the PC
        ' ID, while the group and user IDs share one longer padding. Keep the widths when changing
        ' the values.
        Z01I01V01.Configuration.SystemContext.ComMemberID = "001" & "     "
        '### 20111025 Ver1.0.3 追加 START ###
        Z01I01V01.Configuration.SystemContext.ComPcID = "001" & " "
        Z01I01V01.Configuration.SystemContext.LoginGroupID = "001" & "                           "
        Z01I01V01.Configuration.SystemContext.LoginUserID = "usr" & "                           "
        '### 20111025 Ver1.0.3 追加 E N D ###

        'テスト時の仮パラメータ
        ProcessMode = args(0)
        ' ProcessMode was converted from args(0) on the line above, and a non-numeric value throws
        ' there. Without a second part Sbt stays empty, which ShowForm pads to "00" and matches to
        ' no screen, so the form closes.
        If args.Length > 1 Then Sbt = args(1)
        Type = "0"
        ' Set only on the command-line path; the other constructors leave CommonPdt as it is.
        Z01I01V01.Configuration.SystemContext.CommonPdt = 1
        '### 20111025 Ver1.0.3 修正 END ###
    End Sub

    ''' <summary>
    ''' New-entry path: Type "0" makes InitializeForm open the screen for Sbt with no data. It skips
    ''' SystemContext initialization and the command line.
    ''' </summary>
    Public Sub New(ByVal ProcessMode As Integer, ByVal Sbt As String)
        MyBase.New()
        InitializeComponent()

        Me.ProcessMode = ProcessMode
        Me.Sbt = Sbt
        Me.Type = "0"
    End Sub

    ''' <summary>
    ''' Prefilled path. ProcessMode keeps its default of 1, and argDicKey is stored as the same list
    ''' object, not a copy.
    ''' </summary>
    Public Sub New(ByVal argDataType As String, ByVal argDicKey As List(Of Dictionary(Of String, String)), ByVal Sbt As String)
        MyBase.New()
        InitializeComponent()

        Me.Sbt = Sbt
        Me.DataType = argDataType
        Me.DicKey = argDicKey
        Me.Type = "1"
    End Sub
#End Region

    ''' <summary>
    ''' Runs the whole screen chain synchronously. ShowForm returns only when the chain ends, and
    ''' only then is this form hidden.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        ' Starts as an empty entity. Case "1" replaces it, and the other cases use their own
        ' variables.
        Dim data As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        If Me.Type = "0" Then
            '新規指定
            ShowForm(Me.Sbt, 0, Nothing)
        Else
            '集荷予定指定の場合
            Select Case Me.DataType
                Case "1"
                    ' With no set-product row, the single product's master row fills one detail
                    ' line and the head flags.
                    If Not ChkSetShohin() Then
                        data = SetShohin()
                        '振込番号(依頼主)を移送 No201
                        If Sbt <> "05" Then
                            ' Clears the three saki_ identifiers that SetShohin copied, for every
                            ' type except "05", so only type 05 screens receive them.
                            data.Head.saki_com_member_id = Nothing
                            data.Head.saki_com_pc_id = Nothing
                            data.Head.saki_login_user_id = Nothing
                        End If
                    Else
                        ' A set-product row exists, so types 02 and 01 move to 04 and 03 before
                        ' the set-product code is loaded; other types keep their value. The order
                        ' of the two checks does not matter, because neither result matches the
                        ' other test.
                        If Sbt = "02" Then
                            '種別が02（2社事業社依頼主）なら04（2社事業社依頼主（日またぎ）へ）
                            Sbt = "04"
                        End If
                        If Sbt = "01" Then
                            '種別が01（事業社依頼主）なら03（事業社依頼主（日またぎ）へ）
                            Sbt = "03"
                        End If
                        ' Carries only setshohin_cd. SetSetShohin repeats the same set-product
                        ' query that ChkSetShohin ran.
                        data = SetSetShohin()
                    End If
                    '画面呼び出し
                    ShowForm(Me.Sbt, 0, data)
                    Exit Select
                ' Customer data: Sbt is passed through without the 01/02 remapping used by the
                ' other cases.
                Case "2"
                    '荷量未入力の場合
                    Dim dlvryData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = SetKokyaku()
                    '画面呼び出し
                    ShowForm(Me.Sbt, 0, dlvryData)
                    Exit Select
                ' Delivery group: the same 02 to 04 and 01 to 03 remapping as the set-product
                ' path, always applied.
                Case "3"
                    If Sbt = "02" Then
                        '種別が02（2社事業社依頼主）なら04（2社事業社依頼主（日またぎ）へ）
                        Sbt = "04"
                    End If
                    If Sbt = "01" Then
                        '種別が01（事業社依頼主）なら03（事業社依頼主（日またぎ）へ）
                        Sbt = "03"
                    End If
                    Dim kokyaku As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = SetTodoke_group()
                    '画面呼び出し
                    ShowForm(Me.Sbt, 0, kokyaku)
                    Exit Select
                Case "4"
                    '6次案件No63で行われる集荷予定の依頼主が選択された場合の画面遷移を追加
                    If Sbt = "02" Then
                        '種別が02（2社事業社依頼主）なら04（2社事業社依頼主（日またぎ）へ）
                        Sbt = "04"
                    End If
                    ' Type 01 becomes 03 only when more than two kiji entries were passed. For
                    ' example, three entries also fill free_biko01 in SetKiji, while with one or
                    ' two entries type 01 is kept. Type 02 became 04 above regardless of the
                    ' count.
                    If DicKey.Count > 2 Then
                        If Sbt = "01" Then
                            '種別が01（事業社依頼主）なら03（事業社依頼主（日またぎ）へ）
                            Sbt = "03"
                        End If
                    End If
                    Dim kiji As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData = SetKiji()
                    ShowForm(Me.Sbt, 0, kiji)
                    Exit Select
            End Select
        End If
        ' Reached after the chain of screens has ended, including when no case matched.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each OK opens the next screen from inside this call, so the chain returns only after a
    ''' screen ends with something other than OK, or the type names no screen. The launcher then closes.
    ''' </summary>
    Private Sub ShowForm(ByVal argSbt As String, ByVal argNowPage As Integer, ByVal argData As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' Stays Nothing for any code outside 01 to 07, which ends the chain.
        Dim frm As Z01I01V01.Forms.BaseSubForm = Nothing

        ' Codes are compared as two digits, so "5" matches "05" and an empty code becomes "00" and
        ' opens nothing. Longer codes are not trimmed, so "005" matches nothing.
        Select Case argSbt.PadLeft(2, "0"c)
            Case "01"
                frm = New Frm420107H02P01V01_1(Me.ProcessMode, argNowPage, argData)
            Case "02"
                frm = New Frm420107H02P01V01_2(Me.ProcessMode, argNowPage, argData)
            Case "03"
                frm = New Frm420107H02P01V01_3(Me.ProcessMode, argNowPage, argData)
            Case "04"
                frm = New Frm420107H02P01V01_4(Me.ProcessMode, argNowPage, argData)
            Case "05"
                frm = New Frm420107H02P01V01_5(Me.ProcessMode, argNowPage, argData)
            Case "06"
                frm = New Frm420107H02P01V01_6(Me.ProcessMode, argNowPage, argData)
            Case "07"
                frm = New Frm420107H02P01V01_7(Me.ProcessMode, argNowPage, argData)
        End Select

        ' ShowDialog blocks until the screen closes. On OK the next call reads EntryType and
        ' NowPage from RetVal, and tmpData, when present, must be a T070DpcPlnTrxData or
        ' DirectCast throws. Each OK nests one more ShowForm call, so the call stack grows by one
        ' frame per screen shown.
        If frm IsNot Nothing AndAlso frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            '呼び出し元からデータが渡されている場合は一覧画面を呼び出す
            If frm.RetVal.ContainsKey("tmpData") Then
                '一覧画面呼び出し
                Me.ShowForm(frm.RetVal("EntryType").ToString, frm.RetVal("NowPage"), DirectCast(frm.RetVal("tmpData"), Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData))
            Else
                '荷物種類入力画面呼び出し
                Me.ShowForm(frm.RetVal("EntryType").ToString, frm.RetVal("NowPage"), Nothing)
            End If
        Else
            ' Runs once, in the innermost call. The outer calls then return without closing again.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    '''   セットアップ商品マスタ存在チェック
    ''' </summary>
    ''' <returns>True:存在する/False:存在しない</returns>
    ''' <remarks></remarks>
    Private Function ChkSetShohin() As Boolean
        Dim retVal As Boolean = False

        ' An empty key list counts as no set product, so case "1" falls through to SetShohin.
        If DicKey.Count > 0 Then
            ' Only the first entry's shohin_cd is checked. A missing key makes Dictionary.Item
            ' throw KeyNotFoundException.
            Dim table As DataTable = Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinData(DicKey(0).Item("shohin_cd"))
            If table.Rows.Count > 0 Then
                retVal = True
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    '''   商品マスタデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetShohin() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        Dim dr As DataRow = Nothing
        Dim retVal As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Detail starts empty, so a product code that is not found yields data with no detail
        ' lines and untouched head values.
        retVal.Detail = New ArrayList()

        If DicKey.Count > 0 Then
            ' Unlike the other lookups, this returns a single DataRow, or Nothing when the code is
            ' not found.
            dr = Z01I01V01.Entity.T070PdtMst.FindByPrimaryKey(DicKey(0).Item("shohin_cd"))
            If Not dr Is Nothing Then
                Dim detail As New Z01I01V01.Entity.T070DpcPlnTrxBDw
                ' The single detail line is numbered from the value 1.
                detail.m_Detail.meisai_no = DBHelper.GetString(1)
                detail.m_Detail.shohin_cd = DBHelper.GetString(dr.Item("shohin_cd"))
                detail.m_Detail.shohin_nm = DBHelper.GetString(dr.Item("shohin_nm"))
                ' Thousands separators are removed from quantity, weight and unit price, so
                ' "1,200" becomes "1200".
                detail.m_Detail.shohin_suryo = DBHelper.GetString(dr.Item("shohin_suryo")).Replace(",", "")
                detail.m_Detail.shohin_jyuryo = DBHelper.GetString(dr.Item("shohin_jyuryo")).Replace(",", "")
                detail.m_Detail.shohin_tanka = DBHelper.GetString(dr.Item("shohin_tanka")).Replace(",", "")
                ' A blank tax rate code falls back to code_no of the first row of the 消費税率区分 code
                ' list. That list needs at least one row, since Rows(0) on an empty table throws.
                If DBHelper.GetString(dr.Item("tax_rate_kbn")).Trim = "" Then
                    detail.m_Detail.tax_rate_kbn = DBHelper.GetString(Z01I01V01.Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0).Item("code_no")).Trim
                Else
                    detail.m_Detail.tax_rate_kbn = DBHelper.GetString(dr.Item("tax_rate_kbn")).Trim
                End If
                detail.m_Detail.shohin_biko01 = DBHelper.GetString(dr.Item("shohin_biko01"))
                detail.m_Detail.shohin_biko02 = DBHelper.GetString(dr.Item("shohin_biko02"))
                detail.m_Detail.shohin_biko03 = DBHelper.GetString(dr.Item("shohin_biko03"))
                detail.m_Detail.shohin_biko04 = DBHelper.GetString(dr.Item("shohin_biko04"))
                detail.m_Detail.shohin_biko05 = DBHelper.GetString(dr.Item("shohin_biko05"))
                detail.m_Detail.shohin_biko06 = DBHelper.GetString(dr.Item("shohin_biko06"))
                detail.m_Detail.shohin_biko07 = DBHelper.GetString(dr.Item("shohin_biko07"))
                detail.m_Detail.shohin_biko08 = DBHelper.GetString(dr.Item("shohin_biko08"))
                detail.m_Detail.shohin_biko09 = DBHelper.GetString(dr.Item("shohin_biko09"))
                detail.m_Detail.shohin_biko10 = DBHelper.GetString(dr.Item("shohin_biko10"))

                retVal.Detail.Add(detail)

                ' Head flags are copied from the product row as they are, with no defaults
                ' applied.
                retVal.Head.size_kbn = DBHelper.GetString(dr.Item("size_kbn"))
                retVal.Head.horei_sbt = DBHelper.GetString(dr.Item("horei_sbt"))
                retVal.Head.kakitome_security_sbt = DBHelper.GetString(dr.Item("kakitome_security_sbt"))
                retVal.Head.over_25kg_kbn = DBHelper.GetString(dr.Item("over_25kg_kbn"))
                retVal.Head.waremono_kbn = DBHelper.GetString(dr.Item("waremono_kbn"))
                retVal.Head.namamono_kbn = DBHelper.GetString(dr.Item("namamono_kbn"))
                retVal.Head.binrui_kbn = DBHelper.GetString(dr.Item("binrui_kbn"))
                retVal.Head.sakasama_ng_kbn = DBHelper.GetString(dr.Item("sakasama_ng_kbn"))
                retVal.Head.shitadumi_ng_kbn = DBHelper.GetString(dr.Item("shitadumi_ng_kbn"))
                '### 20111019 Ver1.0.2 追加 START ###
                retVal.Head.saki_com_member_id = DBHelper.GetString(dr.Item("saki_commember_id"))
                ' These saki_ values, together with the member ID above, survive only for type 05,
                ' because InitializeForm clears them otherwise.
                retVal.Head.saki_com_pc_id = DBHelper.GetString(dr.Item("saki_pc_id"))
                retVal.Head.saki_login_user_id = DBHelper.GetString(dr.Item("saki_login_user_id"))
                '### 20111019 Ver1.0.2 追加 E N D ###
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    '''   セットアップ商品マスタデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSetShohin() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        '使用するキーの存在ﾁｪｯｸ
        Dim dt As New DataTable
        Dim retVal As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        retVal.Detail = New ArrayList()

        ' Sets setshohin_cd to the key itself, not to a column of the result, and only when the
        ' set-product table has rows; otherwise the data stays empty.
        If DicKey.Count > 0 Then
            dt = Z01I01V01.Entity.T070GrpPdtMst.GetSetShohinData(DicKey(0).Item("shohin_cd"))
            If dt.Rows.Count > 0 Then
                retVal.Head.setshohin_cd = DicKey(0).Item("shohin_cd")
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    '''   顧客マスタデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetKokyaku() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        '使用するキーの存在ﾁｪｯｸ
        Dim dlvryPlcDt As New DataTable
        ' Detail is not assigned here, unlike SetShohin and SetSetShohin, so it is left as the
        ' entity creates it.
        Dim retVal As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        If DicKey.Count > 0 Then
            ' Looks up the customer by the first entry's kokyaku_long_seq and uses only the first
            ' returned row.
            dlvryPlcDt = Z01I01V01.Entity.T070CliMst.FindByPrimaryKey(DicKey(0).Item("kokyaku_long_seq"))
            If dlvryPlcDt.Rows.Count > 0 Then
                Dim dr As DataRow = dlvryPlcDt.Rows(0)
                Dim goiraiSbt As String = DBHelper.GetString(dr.Item("kokyaku_goirai_sbt"))
                Dim todokeSbt As String = DBHelper.GetString(dr.Item("kokyaku_otodoke_sbt"))
                Dim syukaSbt As String = DBHelper.GetString(dr.Item("kokyaku_syuka_sbt"))

                If goiraiSbt = "1" Then
                    retVal.Head.goirai_kokyaku1_nm = DBHelper.GetString(dr.Item("kokyaku1_nm"))
                    retVal.Head.goirai_kokyaku2_nm = DBHelper.GetString(dr.Item("kokyaku2_nm"))
                    retVal.Head.goirai_kokyakukana1_kn = DBHelper.GetString(dr.Item("kokyakukana1_kn"))
                    retVal.Head.goirai_kokyakukana2_kn = DBHelper.GetString(dr.Item("kokyakukana2_kn"))
                    retVal.Head.goirai_keisho_kbn = DBHelper.GetString(dr.Item("keisho_kbn"))
                    retVal.Head.goirai_kokyaku_adr1 = DBHelper.GetString(dr.Item("kokyaku_adr1"))
                    retVal.Head.goirai_kokyaku_adr2 = DBHelper.GetString(dr.Item("kokyaku_adr2"))
                    retVal.Head.goirai_kokyaku_adr3 = DBHelper.GetString(dr.Item("kokyaku_adr3"))
                    retVal.Head.goirai_kokyaku_tel = DBHelper.GetString(dr.Item("kokyaku_tel"))
                    retVal.Head.goirai_kokyaku_zip = DBHelper.GetString(dr.Item("kokyaku_zip"))
                    retVal.Head.goirai_kokyaku_jis = DBHelper.GetString(dr.Item("kokyaku_jis"))
                    retVal.Head.goirai_mail1_adr = DBHelper.GetString(dr.Item("mail1_adr"))
                    retVal.Head.goirai_mail1_sbt = DBHelper.GetString(dr.Item("mail1_sbt"))
                    retVal.Head.goirai_kokyaku_key_cd = DBHelper.GetString(dr.Item("kokyaku_key_cd"))
                    retVal.Head.goirai_todokehagaki_kbn = DBHelper.GetString(dr.Item("todokehagaki_kbn"))
                    retVal.Head.goirai_todokemail_kbn = DBHelper.GetString(dr.Item("todokemail_kbn"))
                    retVal.Head.goirai_niokurishiji_kbn = DBHelper.GetString(dr.Item("niokurishiji_kbn"))
                End If

                If todokeSbt = "1" Then
                    retVal.Head.todoke_kokyaku1_nm = DBHelper.GetString(dr.Item("kokyaku1_nm"))
                    retVal.Head.todoke_kokyaku2_nm = DBHelper.GetString(dr.Item("kokyaku2_nm"))
                    retVal.Head.todoke_kokyakukana1_kn = DBHelper.GetString(dr.Item("kokyakukana1_kn"))
                    retVal.Head.todoke_kokyakukana2_kn = DBHelper.GetString(dr.Item("kokyakukana2_kn"))
                    retVal.Head.todoke_keisho_kbn = DBHelper.GetString(dr.Item("keisho_kbn"))
                    retVal.Head.todoke_kokyaku_adr1 = DBHelper.GetString(dr.Item("kokyaku_adr1"))
                    retVal.Head.todoke_kokyaku_adr2 = DBHelper.GetString(dr.Item("kokyaku_adr2"))
                    retVal.Head.todoke_kokyaku_adr3 = DBHelper.GetString(dr.Item("kokyaku_adr3"))
                    retVal.Head.todoke_kokyaku_tel = DBHelper.GetString(dr.Item("kokyaku_tel"))
                    retVal.Head.todoke_kokyaku_zip = DBHelper.GetString(dr.Item("kokyaku_zip"))
                    retVal.Head.todoke_kokyaku_jis = DBHelper.GetString(dr.Item("kokyaku_jis"))
                    retVal.Head.todoke_mail1_adr = DBHelper.GetString(dr.Item("mail1_adr"))
                    retVal.Head.todoke_mail1_sbt = DBHelper.GetString(dr.Item("mail1_sbt"))
                    retVal.Head.todoke_kokyaku_key_cd = DBHelper.GetString(dr.Item("kokyaku_key_cd"))
                    retVal.Head.todoke_haitatsumail_kbn = DBHelper.GetString(dr.Item("haitatsumail_kbn"))
                    retVal.Head.todoke_saihaitatsumail_kbn = DBHelper.GetString(dr.Item("saihaitatsumail_kbn"))
                    retVal.Head.todoke_kyokudomemail_kbn = DBHelper.GetString(dr.Item("kyokudomemail_kbn"))
                    retVal.Head.todoke_kyokudome_kbn = DBHelper.GetString(dr.Item("kyokudome_kbn"))
                End If

                If syukaSbt = "1" Then
                    retVal.Head.syuka_kokyaku1_nm = DBHelper.GetString(dr.Item("kokyaku1_nm"))
                    retVal.Head.syuka_kokyaku2_nm = DBHelper.GetString(dr.Item("kokyaku2_nm"))
                    retVal.Head.syuka_kokyakukana1_kn = DBHelper.GetString(dr.Item("kokyakukana1_kn"))
                    retVal.Head.syuka_kokyakukana2_kn = DBHelper.GetString(dr.Item("kokyakukana2_kn"))
                    retVal.Head.syuka_keisho_kbn = DBHelper.GetString(dr.Item("keisho_kbn"))
                    retVal.Head.syuka_kokyaku_adr1 = DBHelper.GetString(dr.Item("kokyaku_adr1"))
                    retVal.Head.syuka_kokyaku_adr2 = DBHelper.GetString(dr.Item("kokyaku_adr2"))
                    retVal.Head.syuka_kokyaku_adr3 = DBHelper.GetString(dr.Item("kokyaku_adr3"))
                    retVal.Head.syuka_kokyaku_tel = DBHelper.GetString(dr.Item("kokyaku_tel"))
                    retVal.Head.syuka_kokyaku_zip = DBHelper.GetString(dr.Item("kokyaku_zip"))
                    retVal.Head.syuka_kokyaku_jis = DBHelper.GetString(dr.Item("kokyaku_jis"))
                    retVal.Head.syuka_kokyaku_key_cd = DBHelper.GetString(dr.Item("kokyaku_key_cd"))
                End If

                ' These fields are copied whenever the row exists, whatever the role flags say.
                retVal.Head.yubin_sbt = DBHelper.GetString(dr.Item("yubin_sbt"))
                retVal.Head.horei_sbt = DBHelper.GetString(dr.Item("horei_sbt"))
                'No178対応 2012/11/15 START
                If DBHelper.GetString(dr.Item("motochaku_sbt")).Equals("2") Then
                    retVal.Head.motochaku_sbt = "0"
                    retVal.Head.daibiki_sbt = "1"
                Else
                    retVal.Head.motochaku_sbt = DBHelper.GetString(dr.Item("motochaku_sbt"))
                    retVal.Head.daibiki_sbt = DBHelper.GetString(dr.Item("daibiki_sbt"))
                End If
                retVal.Head.print_no = DBHelper.GetString(dr.Item("print_no"))
                'No184対応 2012/11/15 START
                retVal.Head.haitatsushitei_zon_kbn = DBHelper.GetString(dr.Item("haitatsujikan_kbn"))
                retVal.Head.syuka_zon_kbn = DBHelper.GetString(dr.Item("syukajikan_kbn"))
                retVal.Head.kiji1_nm = DBHelper.GetString(dr.Item("kiji1"))
                retVal.Head.kiji2_nm = DBHelper.GetString(dr.Item("kiji2"))
                'No184対応 2012/11/15 END
                retVal.Head.free_biko01 = DBHelper.GetString(dr.Item("kokyaku_biko01"))
                retVal.Head.free_biko02 = DBHelper.GetString(dr.Item("kokyaku_biko02"))
                retVal.Head.free_biko03 = DBHelper.GetString(dr.Item("kokyaku_biko03"))
                retVal.Head.free_biko04 = DBHelper.GetString(dr.Item("kokyaku_biko04"))
                retVal.Head.free_biko05 = DBHelper.GetString(dr.Item("kokyaku_biko05"))
                retVal.Head.free_biko06 = DBHelper.GetString(dr.Item("kokyaku_biko06"))
                retVal.Head.free_biko07 = DBHelper.GetString(dr.Item("kokyaku_biko07"))
                retVal.Head.free_biko08 = DBHelper.GetString(dr.Item("kokyaku_biko08"))
                retVal.Head.free_biko09 = DBHelper.GetString(dr.Item("kokyaku_biko09"))
                retVal.Head.free_biko10 = DBHelper.GetString(dr.Item("kokyaku_biko10"))
                '### 20111019 Ver1.0.2 追加 START ###
                retVal.Head.saki_com_member_id = DBHelper.GetString(dr.Item("saki_com_member_id"))
                ' Unlike the product path, these saki_ values are kept for every type, because
                ' case "2" does not clear them.
                retVal.Head.saki_com_pc_id = DBHelper.GetString(dr.Item("saki_com_pc_id"))
                retVal.Head.saki_login_user_id = DBHelper.GetString(dr.Item("saki_login_user_id"))
                '### 20111019 Ver1.0.2 追加 E N D ###
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    '''   届け先グループマスタデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetTodoke_group() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        '使用するキーの存在ﾁｪｯｸ
        Dim grpDlivryPlcTable As New DataTable
        ' Like SetKokyaku, leaves Detail unassigned.
        Dim returnData As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        If DicKey.Count > 0 Then
            grpDlivryPlcTable = Z01I01V01.Entity.T070GrpDlivryPlcMst.FindByPrimaryKey(DicKey(0).Item("todoke_group_cd"), "")
            If grpDlivryPlcTable.Rows.Count > 0 Then
                Dim dr As DataRow = grpDlivryPlcTable.Rows(0)
                ' Only the group code is carried, so the screen receives no other field from the
                ' group row.
                returnData.Head.todoke_group_cd = DBHelper.GetString(dr.Item("todoke_group_cd"))
            End If
        End If

        Return returnData
    End Function
    '6次案件63での処理を追加
    Private Function SetKiji() As Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' Entries 0 and 1 fill kiji1_nm and kiji2_nm, and entries 2 to 11 fill free_biko01 to
        ' free_biko10, each from the entry's kiji_nm value. Entries past the twelfth are ignored.
        ' With three entries, kiji1_nm, kiji2_nm and free_biko01 are set and the rest keep their
        ' initial values.
        Dim returnData As New Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData

        SetKijiData(returnData.Head.kiji1_nm, 0)
        SetKijiData(returnData.Head.kiji2_nm, 1)
        SetKijiData(returnData.Head.free_biko01, 2)
        SetKijiData(returnData.Head.free_biko02, 3)
        SetKijiData(returnData.Head.free_biko03, 4)
        SetKijiData(returnData.Head.free_biko04, 5)
        SetKijiData(returnData.Head.free_biko05, 6)
        SetKijiData(returnData.Head.free_biko06, 7)
        SetKijiData(returnData.Head.free_biko07, 8)
        SetKijiData(returnData.Head.free_biko08, 9)
        SetKijiData(returnData.Head.free_biko09, 10)
        SetKijiData(returnData.Head.free_biko10, 11)

        Return returnData
    End Function
    ''' <summary>
    ''' Writes through ByRef, which in Visual Basic also updates a property argument when the call
    ''' returns. An index at or beyond the list count leaves the target unchanged, and an entry
    ''' without kiji_nm throws KeyNotFoundException.
    ''' </summary>
    Private Sub SetKijiData(ByRef target As String, ByVal index As Integer)
        If DicKey.Count > index Then
            target = DicKey.Item(index).Item("kiji_nm")
        End If
    End Sub
End Class
