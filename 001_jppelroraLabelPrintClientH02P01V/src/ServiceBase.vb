' Holds shared state for a label print screen and applies a one-row settings table to its WinForms
' control tree. The constructor fills header fields from SystemContext, loads code tables and the
' auto-print flag, and builds uclValue, a list of control types. SetGroupPlus and SetControlEnable
' both need that list, so they only work after construction. Both walk a control collection
' recursively and match settings column names, ignoring case, against a control Tag or a group
' key. They read the first character of the value in row 0: "0" minimizes or disables, and any
' other value maximizes or enables.
Imports Byd
Imports Byd.Connection
Imports Byd.Attribute
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports C1.Win.C1FlexGrid

Partial Public Class ServiceBase
    ''' <summary>
    ''' Seven two-character string codes, one for each combination named in the trailing comments.
    ''' Because they are strings, "01" and "1" count as different values.
    ''' </summary>
    Public Const YUPACK_KANYI As String = "01" 'ゆうパック 管内
    Public Const YUBIAN_KANYI As String = "02" '郵便 管内
    Public Const YUPACK_SYOSEI As String = "03" 'ゆうパック 小青
    Public Const YUBIAN_SYOSEI As String = "04" '郵便 小青
    Public Const YUPACK_SYUKASAKI_SYOSEI As String = "05" 'ゆうパック 集荷先 小青
    Public Const YUBIAN_SYUKASAKI_SYOSEI As String = "06" '郵便 集荷先 小青
    Public Const YUPACK_SHITEN_SYOSEI As String = "07" 'ゆうパック 支店 小青

    Public Const MAIN_PG_ID As String = "420107H02P01V01"

    ''' <summary>
    ''' 処理モード区分(1:引き受け/2:発行)
    ''' </summary>
    ''' <remarks></remarks>
    Public Const Syori_Mode_Kbn As String = "2"            'To-be修正　2022/03/11

    'PrintNo部品の指定を一括で行うための、PrintNoと帳票番号の対応表
    Public DicSetPrintNo As Dictionary(Of String, Boolean)

    '送り状情報の管内/管外取得用　To-be修正　2022/04/08 Start
    Public m_YuMailMatomePrintNo As DataTable = Nothing
    ''' <summary>
    ''' Starts False and the constructor leaves it unchanged.
    ''' </summary>
    Public m_YuMailMatomeMode As Boolean = False
    '送り状情報の管内/管外取得用　To-be修正　2022/04/08 End
    Public m_PrtLblCnfMstData As DataTable = Nothing

    ''' <summary>
    ''' The convenience-store flag starts False, and the four code strings start as String.Empty
    ''' rather than Nothing. String operations on them are therefore safe before anything assigns
    ''' them.
    ''' </summary>
    Public m_Conveni As Boolean = False 'To-be追加 コンビ二印字対応 2022/04/13
    Public m_cvs_hanbetsu_cd As String = [String].Empty 'To-be追加 コンビ二印字対応 2022/04/13
    Public m_cvs_gyosya_cd As String = [String].Empty 'To-be追加 コンビ二印字対応 2022/04/13
    Public m_cvs_cvs_cd As String = [String].Empty 'To-be追加 コンビ二印字対応 2022/04/13
    Public m_cvs_tenpo_cd As String = [String].Empty 'To-be追加 コンビ二印字対応 2022/04/13

    ''' <summary>
    ''' The constructor creates new entity objects for each instance, so they are not shared between
    ''' instances.
    ''' </summary>
    Protected EntTemplate As EntT070DTplpcPlnTrxHer
    Protected Ent As T070DpcPlnTrxHer
    ''' <summary>
    ''' Types of the value group controls. Both tree walks test membership with Contains on the
    ''' exact runtime type, so a subclass of a listed type does not match.
    ''' </summary>
    Private uclValue As List(Of Type)
    Protected yuso_kosu As String '2022/03/27 TOBE_PW_21 郵物追加 string 追加

    'ラベル印字用データ　To-be追加 2022/03/11 Start
    Public PrintNoData As DataTable
    'ラベル印字用データ　To-be追加 2022/03/11 End
    Public InitFlg As Boolean = True

    Protected Heads As Head = Nothing
    Protected tempData As T070DpcPlnTrxHer.T070DpcPlnTrxData
    ''' <summary>
    ''' The constructor creates this list empty.
    ''' </summary>
    Private lstModel As List(Of T070DpcPlnTrxHer.T070DpcPlnTrxData)

    ''' <summary>
    ''' Order matters here. uclValue and DicSetPrintNo must exist before any caller runs the tree
    ''' walks, and IsAutoPrint gets a default before the database read.
    ''' </summary>
    Public Sub New()
        'ヘッダー取得
        Me.Heads.com_member_id = SystemContext.ComMemberID
        Me.Heads.com_pc_id = SystemContext.ComPcID
        Me.Heads.login_group_id = SystemContext.LoginGroupNM
        Me.Heads.login_user_id = SystemContext.LoginUserNM

        ''送り状情報の管内/管外取得用 To-be追加 2022/04/08 Start
        m_YuMailMatomePrintNo = T070SigStgMst.GetCodeList("68")
        ''送り状情報の管内/管外取得用 To-be追加 2022/04/08 End

        EntTemplate = New EntT070DTplpcPlnTrxHer
        Ent = New T070DpcPlnTrxHer
        uclValue = InitLstValueType()
        lstModel = New List(Of T070DpcPlnTrxHer.T070DpcPlnTrxData)

        DicSetPrintNo = InitDicSetPrintNo()

        ' The default stays in place when FindByPrimaryKey returns Nothing, so a missing system
        ' control row means no auto print.
        IsAutoPrint = False
        'システム制御マスタから自動印刷情報を取得する
        Dim dr = T070SysControl.FindByPrimaryKey()
        If dr IsNot Nothing Then
            ' Only the exact text "1" turns auto print on. "01" or " 1" leave it off. A DBNull
            ' field gives an empty string from ToString, so it also stays False.
            IsAutoPrint = dr("field1").ToString.Equals("1")
        End If
    End Sub

    ''' <summary>
    ''' Auto-implemented. In this class only the constructor assigns it.
    ''' </summary>
    Friend Property IsAutoPrint As Boolean

    '帳票名：PrintNoの対応項目の初期設定
    Private Function InitDicSetPrintNo() As Dictionary(Of String, Boolean)
        ' Maps 30 form names to a Boolean, and 5 of them are True. Dictionary.Add throws
        ' ArgumentException on a duplicate key, so adding a name twice makes the constructor fail.
        ' Reading an unlisted name through the indexer throws KeyNotFoundException, so use
        ' TryGetValue when a name may be missing.
        Dim rDic As New Dictionary(Of String, Boolean)

        rDic.Add("ＪＰＥＸコレクト", False)
        rDic.Add("セキュリティラベル（書留）", True)
        rDic.Add("シート式・汎用伝票（CIFORe21用）", False)
        rDic.Add("シート式・汎用伝票（ｅ発行用）", False)
        rDic.Add("シート式・汎用伝票（Ａ５）", False)
        rDic.Add("コレクトサービス伝票シート（A４）", False)
        rDic.Add("コレクトサービス伝票シート（A５）", False)
        rDic.Add("ポスパケット用あて名シール", False)
        rDic.Add("新・ゆうパックラベル（普通用Ｂ－２）（東京・信越用）", True)
        rDic.Add("ゆうパック共用サーマルラベル", False)
        rDic.Add("ゆうパック元払サーマルラベル", False)
        rDic.Add("新・ゆうパックラベル（普通用Ｂ）（東京・信越用）", True)
        rDic.Add("ゆうパ伝票シート（控あり・ハガキなし）", False)
        rDic.Add("ゆうパ伝票シート（控なし・ハガキなし）", False)
        rDic.Add("ゆうパ伝票シート（控あり・ハガキあり）", True)
        rDic.Add("元払Aラベル（東京・信越用）", False)
        rDic.Add("元払Bラベル（東京・信越用）", False)
        rDic.Add("代引ラベル（簡易・普通）（電信払込み用）", False)
        rDic.Add("代金引換ラベル（書留用）（電信払込み用）", False)
        rDic.Add("代引ラベル（簡易・普通）（通常払込み用）", False)
        rDic.Add("代金引換ラベル（書留用）（通常払込み用）", False)
        rDic.Add("新・代金引換ゆうパックラベル（通常払込み用）", False)
        rDic.Add("新・代金引換ゆうパックラベル（電信払込み用）", False)
        rDic.Add("新・ゆうパックラベル（普通用着払）", True)
        rDic.Add("市販タック", False)
        rDic.Add("代金引換伝票シート", False)
        rDic.Add("翌朝１０時郵便用ラベル（書留用連続帳票）", False)
        rDic.Add("翌朝１０時郵便用ラベル（普通用連続帳票）", False)
        rDic.Add("ゴルフ・スキー・空港ラベル（片道）", False)
        rDic.Add("ゴルフ・スキー・空港ラベル（往復）", False)

        Return rDic
    End Function

    Private Function InitLstValueType() As List(Of Type)
        ' Lists 34 types. Order does not matter because the list is only queried with Contains.
        Dim LstValue = New List(Of Type)
        LstValue.Add(GetType(ucl420107H02P01V01_Value_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_01_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_01_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_02_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_02_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_02_03))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_03))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_04))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_04_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_04_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_05))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_05_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_05_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_05_03))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_06))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_07))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_07_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_07_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_07_03))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_08))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_08_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_08_02))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_09))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_09_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_10))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_11))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_11_01))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_12))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_13))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_14))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_15))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_16))
        LstValue.Add(GetType(ucl420107H02P01V01_Value_17))
        Return LstValue
    End Function

    'グループリスト取得  TO-BE修正 2022/03/18 Start
    Protected Sub SetGroupPlus(ByVal argControl As System.Windows.Forms.Control.ControlCollection, dt As DataTable)
        ' Only direct children are looped here. Nested levels are reached through the recursion
        ' below.
        For Each ct As Windows.Forms.Control In argControl

            ' The check is an exact type match, so a subclass of CollapsePanel is not descended
            ' into. Its children are handled before this control is tested against uclValue.
            If ct.GetType Is GetType(Controls.CollapsePanel) Then
                ''修正 TO-BE 2022.04.26 START ********************************
                SetGroupPlus(ct.Controls, dt)
                ''修正 TO-BE 2022.04.26 END **********************************
            End If

            '前方一致を考えるとGroupBoxは先にくるので、　重複クラスがあったら常にGroupBoxの処理が実行される
            If uclValue.Contains(ct.GetType) = True Then
                ' Every settings column is tried against this control's Tag until one matches.
                For i As Integer = 0 To dt.Columns.Count - 1
                    'データ数が少ないとループになるから一つ飛ばすようにしないとダメ
                    If ct.Tag Is Nothing Then
                        Exit For
                    End If
                    Dim ColumnName As String = dt.Columns(i).ColumnName.ToLower
                    ' Tag is an Object, so ToLower is a late-bound call here. Lowercasing both
                    ' sides makes the match ignore case, so "Grp01" matches a column named
                    ' "grp01".
                    Dim ControlColumnName = ct.Tag.ToLower

                    '最小化の基底クラスなので
                    If ct.GetType.BaseType Is GetType(Controls.CollapseGroupBox) Then
                        If ColumnName = ControlColumnName Then
                            ' PadRight(10) ensures there is at least one character, so
                            ' Substring(0, 1) cannot throw on an empty or DBNull value. For
                            ' example, "0abc" gives "0" and minimizes, "1" maximizes, and an empty
                            ' value becomes ten spaces, gives " " and maximizes. Only row 0 is
                            ' read, so a table with no rows throws here once a Tag matches.
                            Dim Visible As String = DBHelper.GetString(dt.Rows(0)(i)).PadRight(10).Substring(0, 1)
                            If Visible = "0" Then
                                DirectCast(ct, Controls.CollapseGroupBox).Minimize()
                            Else
                                DirectCast(ct, Controls.CollapseGroupBox).Maxmize()
                            End If
                            ' The first matching column decides, and later columns with the same
                            ' name are not checked.
                            Exit For
                        End If
                    End If

                Next
            End If

        Next
    End Sub
    'グループリスト取得  TO-BE修正 2022/03/18 End

    'コントロールの状態を変更する
    Protected Sub SetControlEnable(ByVal argControl As System.Windows.Forms.Control.ControlCollection, dtSetting As DataTable)
        Dim argColumnName As String
        ' Each child is first descended into when it is a listed value group or a CollapsePanel,
        ' then the level of the collection's owner is handled.
        For Each ct As Windows.Forms.Control In argControl
            If uclValue.Contains(ct.GetType) = True Or ct.GetType Is GetType(Controls.CollapsePanel) Then
                SetControlEnable(ct.Controls, dtSetting)
            End If

            ' Owner is the control whose Controls collection is being walked. The owner's group
            ' table is only used when its direct base type is CollapseGroupBox or PanelEx.
            If argControl.Owner.GetType.BaseType Is GetType(Controls.CollapseGroupBox) _
                        Or argControl.Owner.GetType.BaseType Is GetType(Controls.PanelEx) Then
                Dim hsGroup As Hashtable
                ' Each settings column is compared with every key of the owner's m_hsControl
                ' Hashtable, which maps a group key to a List(Of Control).
                For i As Integer = 0 To dtSetting.Columns.Count - 1
                    If argControl.Owner.GetType.BaseType Is GetType(Controls.CollapseGroupBox) Then
                        hsGroup = DirectCast(argControl.Owner, Controls.CollapseGroupBox).m_hsControl
                    Else
                        hsGroup = DirectCast(argControl.Owner, Controls.PanelEx).m_hsControl
                    End If
                    argColumnName = dtSetting.Columns(i).ColumnName
                    'hstable,　グループ領域毎の
                    For Each groupKey As String In hsGroup.Keys
                        ' The comparison ignores case on both sides, so only keys equal to the
                        ' column name in letters go on.
                        If Not argColumnName.ToLower = groupKey.ToLower Then
                            Continue For
                        End If
                        ' This uses the same first-character rule as SetGroupPlus, and an empty
                        ' table makes Rows(0) throw. A value of "0" disables the group and any
                        ' other value enables it.
                        Dim Visible As String = DBHelper.GetString(dtSetting.Rows(0)(i)).PadRight(10).Substring(0, 1)
                        'グループ領域の項目リストを展開する
                        For Each ctrl As Windows.Forms.Control In CType(hsGroup(groupKey), List(Of Windows.Forms.Control))

                            ' EditBase is matched by its direct base type and the other kinds by
                            ' exact type. EditBase, MaskedEditText, DropDown, CheckBoxEx and
                            ' FunctionButton controls only change when CanCustomilze is True and
                            ' otherwise keep their current state. Panel and LabelEx have no such
                            ' check and always follow the setting.
                            If Visible = "0" Then
                                'EditBase
                                If ctrl.GetType.BaseType Is GetType(Controls.EditBase) AndAlso DirectCast(ctrl, Controls.EditBase).CanCustomilze Then
                                    ctrl.Enabled = False
                                End If
                                'MaskedEdit
                                If ctrl.GetType Is GetType(Controls.MaskedEditText) AndAlso DirectCast(ctrl, Controls.MaskedEditText).CanCustomilze Then
                                    ctrl.Enabled = False
                                End If
                                'DROPDOWN
                                If ctrl.GetType Is GetType(Controls.DropDown) AndAlso DirectCast(ctrl, Controls.DropDown).CanCustomilze Then
                                    ctrl.Enabled = False

                                End If
                                'Check
                                If ctrl.GetType Is GetType(Controls.CheckBoxEx) AndAlso DirectCast(ctrl, Controls.CheckBoxEx).CanCustomilze Then
                                    ctrl.Enabled = False
                                End If
                                If ctrl.GetType Is GetType(Panel) Then
                                    ctrl.Enabled = False
                                End If
                                'FunctionalButton
                                If ctrl.GetType Is GetType(Controls.FunctionButton) AndAlso DirectCast(ctrl, Controls.FunctionButton).CanCustomilze Then
                                    ctrl.Enabled = False
                                End If
                                'Label
                                If ctrl.GetType Is GetType(Controls.LabelEx) Then
                                    ctrl.Enabled = False
                                End If
                            Else
                                'EditBase
                                If ctrl.GetType.BaseType Is GetType(Controls.EditBase) AndAlso DirectCast(ctrl, Controls.EditBase).CanCustomilze Then
                                    ctrl.Enabled = True
                                End If
                                'MaskedEdit
                                If ctrl.GetType Is GetType(Controls.MaskedEditText) AndAlso DirectCast(ctrl, Controls.MaskedEditText).CanCustomilze Then
                                    ctrl.Enabled = True
                                End If
                                'DROPDOWN
                                If ctrl.GetType Is GetType(Controls.DropDown) AndAlso DirectCast(ctrl, Controls.DropDown).CanCustomilze Then
                                    ctrl.Enabled = True
                                End If
                                'Check
                                If ctrl.GetType Is GetType(Controls.CheckBoxEx) AndAlso DirectCast(ctrl, Controls.CheckBoxEx).CanCustomilze Then
                                    ctrl.Enabled = True
                                End If
                                If ctrl.GetType Is GetType(Panel) Then
                                    ctrl.Enabled = True
                                End If
                                'FunctionalButton
                                If ctrl.GetType Is GetType(Controls.FunctionButton) AndAlso DirectCast(ctrl, Controls.FunctionButton).CanCustomilze Then
                                    ctrl.Enabled = True
                                End If
                                'Label
                                If ctrl.GetType Is GetType(Controls.LabelEx) Then
                                    ctrl.Enabled = True
                                End If
                            End If
                        Next
                    Next
                Next
            End If
        Next
    End Sub
End Class
