' Helpers shared by the entry screens walk a Windows Forms control tree recursively to enable
' labels, clear values and reset grids, and also build a one-row group table, save the closed
' form's entry type, prepare a form switch and toggle the leisure and delivery-destination
' controls. The tree walks recurse into any child whose type is in uclValue or is a CollapsePanel.
' When a collection's owner derives from CollapseGroupBox or PanelEx, they use that owner's
' m_hsControl table, which maps a key to a List(Of Control). InitLeisure changes the destination
' controls through SetUclTodokeControls first and then calls SetLabelEnabled, so the labels follow
' the controls' new Enabled state.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection

Partial Public Class ServiceBase

#Region "メンバ変数"

#End Region

#Region "Function/Private"

    ''' <summary>
    ''' アクティブコントロール可／不可を設定する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetLabelEnabled(ByVal argControl As Windows.Forms.Control.ControlCollection)

        '処理対象外は飛ばす
        Dim clsCtrl As Windows.Forms.Control
        ' Children are visited in collection order, and a container is recursed into before its
        ' own label rule runs, so nested labels are handled depth first.
        For Each clsCtrl In argControl

            'サブファンクションの場合は再帰処理を行う
            If uclValue.Contains(clsCtrl.GetType) Or clsCtrl.GetType.Equals(GetType(Controls.CollapsePanel)) Then
                'サブファンクション内のコントロールを検索(サブファンクションは親の設定)
                SetLabelEnabled(clsCtrl.Controls)
            End If

            ' Stays False unless the Tag lookup below succeeds, and it is only written to Enabled
            ' in that case, so an untagged or unknown-tag control keeps its current state.
            Dim radioCheck As Boolean = False '個別処理対象外のコントロール

            ' The check uses the owner's BaseType, so it matches only owners whose direct base
            ' class is CollapseGroupBox or PanelEx; an owner whose exact type is one of those is
            ' not matched.
            Dim myPar As Type = argControl.Owner.GetType.BaseType
            If myPar.Equals(GetType(Controls.CollapseGroupBox)) Or myPar.Equals(GetType(Controls.PanelEx)) Then
                Dim m_hsControl As Hashtable
                If myPar.Equals(GetType(Controls.CollapseGroupBox)) Then
                    m_hsControl = CType(argControl.Owner, Controls.CollapseGroupBox).m_hsControl
                Else
                    m_hsControl = CType(argControl.Owner, Controls.PanelEx).m_hsControl
                End If

                If myPar.Equals(GetType(Controls.CollapseGroupBox)) Or myPar.Equals(GetType(Controls.PanelEx)) Then
                    ' The control's Tag is the key into m_hsControl, and the control ends up
                    ' enabled only when every control listed under that key is enabled. For
                    ' example, a label tagged with a key whose list is [enabled textbox, disabled
                    ' textbox] is disabled, and a key whose list is empty leaves radioCheck True,
                    ' so the label is enabled.
                    If clsCtrl.Tag Is Nothing Then
                        '処理なし
                    ElseIf m_hsControl.ContainsKey(clsCtrl.Tag) Then
                        radioCheck = True
                        ' The stored value must be a List(Of Control), or the cast throws.
                        For Each tmpCtrl As Windows.Forms.Control In CType(m_hsControl(clsCtrl.Tag), List(Of Windows.Forms.Control))
                            If tmpCtrl.Enabled = False Then
                                radioCheck = False
                                Exit For
                            End If
                        Next
                        clsCtrl.Enabled = radioCheck
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' 直接ラベル取得をグリッドに表示するテーブルの初期化処理
    ''' </summary>
    ''' <returns>結果テーブル</returns>
    ''' <remarks></remarks>
    Protected Function InitGroupPlusTable(ByVal dt As DataTable) As DataTable
        Dim ndr As DataRow
        ' The columns are added with no data type, so they default to String and every copied
        ' value is stored as a string.
        Dim newdt As New DataTable
        newdt.Columns.Add("grp_moto_member")
        newdt.Columns.Add("grp_saki_renkei")
        newdt.Columns.Add("grp_syuka")
        newdt.Columns.Add("grp_kanri")
        newdt.Columns.Add("grp_yubin_sbt")
        newdt.Columns.Add("grp_daibiki")
        newdt.Columns.Add("grp_leisure")
        newdt.Columns.Add("grp_todoke_group")
        newdt.Columns.Add("grp_todoke")
        newdt.Columns.Add("grp_goirai")
        newdt.Columns.Add("grp_kiji")
        newdt.Columns.Add("grp_set_shohin")
        newdt.Columns.Add("grp_shohin")
        newdt.Columns.Add("grp_body")
        newdt.Columns.Add("grp_haitatsushitei")
        newdt.Columns.Add("grp_unchin")
        newdt.Columns.Add("grp_free")

        ' №ではなくスキーマ（列名)で指定すること
        Dim odr As DataRow = dt.Rows(0)
        ndr = newdt.NewRow
        ndr("grp_moto_member") = odr.Item("grp_moto_member")
        ndr("grp_saki_renkei") = odr.Item("grp_saki_renkei")
        ndr("grp_syuka") = odr.Item("grp_syuka")
        ndr("grp_kanri") = odr.Item("grp_kanri")
        ndr("grp_yubin_sbt") = odr.Item("grp_yubin_sbt")
        ndr("grp_daibiki") = odr.Item("grp_daibiki")
        ndr("grp_leisure") = odr.Item("grp_leisure")
        ndr("grp_todoke_group") = odr.Item("grp_todoke_group")
        ndr("grp_todoke") = odr.Item("grp_todoke")
        ndr("grp_goirai") = odr.Item("grp_goirai")
        ndr("grp_kiji") = odr.Item("grp_kiji")
        ndr("grp_set_shohin") = odr.Item("grp_set_shohin")
        ndr("grp_shohin") = odr.Item("grp_shohin")
        ndr("grp_body") = odr.Item("grp_body")
        ndr("grp_haitatsushitei") = odr.Item("grp_haitatsushitei")
        ndr("grp_unchin") = odr.Item("grp_unchin")
        ndr("grp_free") = odr.Item("grp_free")

        ' The result always has exactly one row, whatever the number of rows in dt.
        newdt.Rows.Add(ndr)

        Return newdt

    End Function

    ''' <summary>画面に表示される項目のクリア処理</summary>
    ''' <param name="argControl"></param>
    ''' <remarks></remarks>
    Protected Sub ClearView(ByVal argControl As Windows.Forms.Control.ControlCollection)
        Dim clsCtrl As Windows.Forms.Control
        For Each clsCtrl In argControl

            ' A grouped sub-function whose base type is CollapseGroupBox is maximized before its
            ' children are cleared by the recursion below.
            If uclValue.Contains(clsCtrl.GetType) And clsCtrl.GetType.BaseType.Equals(GetType(Controls.CollapseGroupBox)) Then
                CType(clsCtrl, Controls.CollapseGroupBox).Maxmize()
            End If

            'サブファンクションの場合は再帰処理を行う
            If uclValue.Contains(clsCtrl.GetType) Or clsCtrl.GetType.Equals(GetType(Controls.CollapsePanel)) Then
                ClearView(clsCtrl.Controls)
            End If

            ' For an owner derived from CollapseGroupBox or PanelEx, every Panel listed in its
            ' m_hsControl has its radio group reset.
            If argControl.Owner.GetType.BaseType.Equals(GetType(Controls.CollapseGroupBox)) Or _
                argControl.Owner.GetType.BaseType.Equals(GetType(Controls.PanelEx)) Then

                Dim m_hsControl As New Hashtable
                If argControl.Owner.GetType.BaseType.Equals(GetType(Controls.CollapseGroupBox)) Then
                    m_hsControl = CType(argControl.Owner, Controls.CollapseGroupBox).m_hsControl
                End If
                If argControl.Owner.GetType.BaseType.Equals(GetType(Controls.PanelEx)) Then
                    m_hsControl = CType(argControl.Owner, Controls.PanelEx).m_hsControl
                End If

                For Each key As String In m_hsControl.Keys
                    For Each tmpCtrl As Windows.Forms.Control In CType(m_hsControl(key), List(Of Windows.Forms.Control))
                        If tmpCtrl.GetType.Equals(GetType(Windows.Forms.Panel)) Then
                            Dim cnt As Integer = CType(tmpCtrl, Panel).Controls.Count
                            ' The Panel's last child is cast to RadioButtonEx and checked, so the
                            ' default choice is whatever control sits last in the panel; a Panel
                            ' with no children, or whose last child is not a RadioButtonEx, throws
                            ' here.
                            CType(CType(tmpCtrl, Panel).Controls(cnt - 1), Controls.RadioButtonEx).Checked = True
                        End If
                        If clsCtrl.GetType.Equals(GetType(Controls.FlexGridEx)) Then
                            CType(clsCtrl, Controls.FlexGridEx).DataSource = New DataTable
                        End If
                    Next
                Next

            End If

            ' Any FlexGridEx is given a new DataTable with no columns and no rows; compare
            ' ClearContinuousView, which keeps the grid's schema.
            If clsCtrl.GetType.Equals(GetType(Controls.FlexGridEx)) Then
                CType(clsCtrl, Controls.FlexGridEx).DataSource = New DataTable
            End If
        Next
    End Sub

    ''' <summary>
    ''' 一時データの削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearTempData()
        ' 一時データの初期化
        tempData = New T070DpcPlnTrxHer.T070DpcPlnTrxData
    End Sub

    ''' <summary>
    ''' 見出し付と見出しなしのどちらのフォームを閉じたかによって保存する区分を変える処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveClosedForm(ByVal argEntryType As String)
        ' Looks up the setting master row with first key "12" and the given entry type; if no row
        ' is found, neither entry type is changed, but the settings are still saved below.
        Dim dr_midasi_sigstmst As DataRow = T070SigStgMst.FindByPrimaryKey("12", argEntryType)
        If dr_midasi_sigstmst IsNot Nothing Then
            ' The row's trimmed CONSTANT03 decides which slot receives the trimmed CODE_NO:
            ' "ゆうパック" goes to EntryType_Yupack, and any other value goes to EntryType_Yubian.
            If DBHelper.GetString(dr_midasi_sigstmst.Item("CONSTANT03")).Trim = "ゆうパック" Then
                SystemContext.SysInfo.EntryType_Yupack = DBHelper.GetString(dr_midasi_sigstmst.Item("CODE_NO")).Trim
            Else
                SystemContext.SysInfo.EntryType_Yubian = DBHelper.GetString(dr_midasi_sigstmst.Item("CODE_NO")).Trim
            End If
        End If
        ' The relative path resolves against the process's current directory.
        SystemContext.SaveSettings(SystemContext.SysInfo, "Configuration\Settings.XML")
    End Sub

    ''' <summary>
    ''' 画面遷移のみを行います
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ChangeForm(ByVal argSbt As String, ByVal argEntry_type As String, ByVal m_form As Forms.BaseSubForm, ByVal argNowPage As Integer) As Boolean
        Dim ReturnParam As Hashtable = New Hashtable
        ' Pads the entry type with leading zeros to two characters, so "5" becomes "05"; longer
        ' values are not truncated, and a Nothing argument throws.
        Dim strEntryType As String = argEntry_type.PadLeft(2, "0"c)
        ' When the padded type equals argSbt, nothing is switched, RetVal is left untouched and
        ' False tells the caller to stay.
        If argSbt.Equals(strEntryType) Then Return False
        ReturnParam.Item("EntryType") = strEntryType
        ReturnParam.Item("NowPage") = argNowPage
        ' No navigation happens here; the caller reads EntryType and NowPage from the form's
        ' RetVal after True is returned.
        m_form.RetVal = ReturnParam
        Return True
    End Function

    ''' <summary>レジャー事業所受取サービス制御</summary>
    Public Sub InitLeisure(ByVal uclTodoke As ucl420107H02P01V01_Value_04, ByVal uclLeisure As ucl420107H02P01V01_Value_13)
        ' The rdoKukoriyo_kbn0 branch picks the first cmbLeisure_kbn item only if none is
        ' selected, clears and locks cmbKuko_delvrydaynumutlmapIds and txtRiyobin_nm along with
        ' their labels, and re-enables the destination controls.
        If uclLeisure.rdoKukoriyo_kbn0.Checked Then
            With uclLeisure
                If .cmbLeisure_kbn.SelectedIndex = -1 Then .cmbLeisure_kbn.SelectedIndex = 0
                .cmbKuko_delvrydaynumutlmapIds.SelectedIndex = -1
                .cmbKuko_delvrydaynumutlmapIds.CanCustomilze = False
                .cmbKuko_delvrydaynumutlmapIds.Enabled = False
                .txtRiyobin_nm.Text = String.Empty
                .txtRiyobin_nm.CanCustomilze = False
                .txtRiyobin_nm.Enabled = False
                .lblKuko_delvrydaynumutlmapIds.Enabled = False
                .lblRiyobin_nm.Enabled = False
            End With
            SetUclTodokeControls(uclTodoke, True)
        End If
        ' The rdoKukoriyo_kbn1 branch always resets cmbLeisure_kbn to index 0 and unlocks the two
        ' fields without clearing them. It then disables and clears the destination controls; if
        ' neither radio is checked, only the label refresh runs.
        If uclLeisure.rdoKukoriyo_kbn1.Checked Then
            With uclLeisure
                .cmbLeisure_kbn.SelectedIndex = 0
                .cmbKuko_delvrydaynumutlmapIds.CanCustomilze = True
                .cmbKuko_delvrydaynumutlmapIds.Enabled = True
                .txtRiyobin_nm.CanCustomilze = True
                .txtRiyobin_nm.Enabled = True
                .lblKuko_delvrydaynumutlmapIds.Enabled = True
                .lblRiyobin_nm.Enabled = True
            End With
            SetUclTodokeControls(uclTodoke, False)
        End If
        ' Runs last so that tagged labels in the leisure panel reflect the Enabled values just
        ' set.
        SetLabelEnabled(uclLeisure.Controls)
    End Sub

    ''' <summary>
    ''' Enabled and CanCustomilze are set together for each input and button, while labels and
    ''' LinkLabel1 only get Enabled.
    ''' </summary>
    Private Sub SetUclTodokeControls(ByVal uclTodoke As ucl420107H02P01V01_Value_04, ByVal isEnabled As Boolean)

        With uclTodoke

            .lblTodoke_kokyaku_key_cd.Enabled = isEnabled
            .lblTodoke_kokyaku_tel.Enabled = isEnabled
            .lblTodoke_kokyaku_zip.Enabled = isEnabled
            .lblTodoke_kokyaku_adr.Enabled = isEnabled
            .lblTodoke_mail1_adr.Enabled = isEnabled
            .lblTodoke_kyokudome_kbn.Enabled = isEnabled
            .lblTodoke_kyokudome_zip.Enabled = isEnabled
            .lblTodoke_kyokudomemail_kbn.Enabled = isEnabled
            .lblTodoke_haitatsumail_kbn.Enabled = isEnabled
            .lblTodoke_saihaitatsumail_kbn.Enabled = isEnabled

            .txtTodoke_kokyaku_key_cd.CanCustomilze = isEnabled
            .txtTodoke_kokyaku_tel.CanCustomilze = isEnabled
            .txtTodoke_kokyaku_zip.CanCustomilze = isEnabled
            .txtTodoke_kokyaku_adr1.CanCustomilze = isEnabled
            .txtTodoke_kokyaku_adr2.CanCustomilze = isEnabled
            .txtTodoke_kokyaku_adr3.CanCustomilze = isEnabled
            .txtTodoke_mail1_adr.CanCustomilze = isEnabled
            .chkTodoke_kyokudome_kbn.CanCustomilze = isEnabled
            .txtTodoke_kyokudome_zip.CanCustomilze = isEnabled
            .rdoTodoke_kyokudomemail_kbn0.CanCustomilze = isEnabled
            .rdoTodoke_kyokudomemail_kbn1.CanCustomilze = isEnabled
            .rdoTodoke_haitatsumail_kbn0.CanCustomilze = isEnabled
            .rdoTodoke_haitatsumail_kbn1.CanCustomilze = isEnabled
            .rdoTodoke_saihaitatsumail_kbn0.CanCustomilze = isEnabled
            .rdoTodoke_saihaitatsumail_kbn1.CanCustomilze = isEnabled

            .txtTodoke_kokyaku_key_cd.Enabled = isEnabled
            .txtTodoke_kokyaku_tel.Enabled = isEnabled
            .txtTodoke_kokyaku_zip.Enabled = isEnabled
            .txtTodoke_kokyaku_adr1.Enabled = isEnabled
            .txtTodoke_kokyaku_adr2.Enabled = isEnabled
            .txtTodoke_kokyaku_adr3.Enabled = isEnabled
            .txtTodoke_mail1_adr.Enabled = isEnabled
            .chkTodoke_kyokudome_kbn.Enabled = isEnabled
            .txtTodoke_kyokudome_zip.Enabled = isEnabled
            .rdoTodoke_kyokudomemail_kbn0.Enabled = isEnabled
            .rdoTodoke_kyokudomemail_kbn1.Enabled = isEnabled
            .rdoTodoke_haitatsumail_kbn0.Enabled = isEnabled
            .rdoTodoke_haitatsumail_kbn1.Enabled = isEnabled
            .rdoTodoke_saihaitatsumail_kbn0.Enabled = isEnabled
            .rdoTodoke_saihaitatsumail_kbn1.Enabled = isEnabled

            .btnTodoke_kokyaku.Enabled = isEnabled
            .btnTodoke_kokyaku.CanCustomilze = isEnabled
            .btnZipToAdr.Enabled = isEnabled
            .btnZipToAdr.CanCustomilze = isEnabled
            .btnAdrToZip.Enabled = isEnabled
            .btnAdrToZip.CanCustomilze = isEnabled
            .btnTodoke_kokyaku_adr.Enabled = isEnabled
            .btnTodoke_kokyaku_adr.CanCustomilze = isEnabled
            .btnRireki.Enabled = isEnabled
            .btnRireki.CanCustomilze = isEnabled
            .btnSearch.Enabled = isEnabled
            .btnSearch.CanCustomilze = isEnabled

            .LinkLabel1.Enabled = isEnabled

            ' Values are cleared only when disabling: texts are emptied, the check box is
            ' unchecked and each mail radio pair falls back to its kbn0 button. Re-enabling does
            ' not restore earlier values.
            If Not isEnabled Then
                .txtTodoke_kokyaku_key_cd.Text = String.Empty
                .txtTodoke_kokyaku_tel.Text = String.Empty
                .txtTodoke_kokyaku_zip.Text = String.Empty
                .txtTodoke_kokyaku_adr1.Text = String.Empty
                .txtTodoke_kokyaku_adr2.Text = String.Empty
                .txtTodoke_kokyaku_adr3.Text = String.Empty
                .txtTodoke_mail1_adr.Text = String.Empty
                .chkTodoke_kyokudome_kbn.Checked = False
                .txtTodoke_kyokudome_zip.Text = String.Empty
                .rdoTodoke_kyokudomemail_kbn0.Checked = True
                .rdoTodoke_haitatsumail_kbn0.Checked = True
                .rdoTodoke_saihaitatsumail_kbn0.Checked = True
                .lblTodoke_kokyaku_adr.Text = String.Empty
            End If
        End With

    End Sub

    ''' <summary>画面上の熟語項目（連続入力対象項目）のクリア処理</summary>
    ''' <remarks>連続入力対象項目のクリア処理。</remarks>
    ''' <param name="dtSetting">入力画面制御設定データ</param>
    Protected Sub ClearContinuousView(ByVal argControl As Windows.Forms.Control.ControlCollection, _
                                      ByVal dtSetting As DataTable)
        Dim clsCtrl As Windows.Forms.Control
        For Each clsCtrl In argControl

            'サブファンクションの場合は再帰処理を行う
            If uclValue.Contains(clsCtrl.GetType) Or clsCtrl.GetType.Equals(GetType(Controls.CollapsePanel)) Then
                ' The children are cleared by the recursion first, and only then is the amount
                ' field re-read.
                ClearContinuousView(clsCtrl.Controls, dtSetting)

                If TypeOf clsCtrl Is ucl420107H02P01V01_Value_03 Then
                    'グリッドコントロールの明細ダイレクト金額にフォーカスが当たった状態で全クリアを行うと、
                    '正しくクリアが行われない事象に対応
                    Dim uclValue3 As ucl420107H02P01V01_Value_03 = CType(clsCtrl, ucl420107H02P01V01_Value_03)
                    Dim daibiki_shinadai_kingaku2 As Decimal = 0
                    ' The text is parsed with NumberStyles.Any in the current culture, so under a
                    ' culture that uses comma grouping "1,500" gives 1500, while empty or
                    ' non-numeric text gives 0.
                    If Not Decimal.TryParse(uclValue3.txtDaibiki_shinadai_kingaku.Text, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, daibiki_shinadai_kingaku2) Then daibiki_shinadai_kingaku2 = 0
                    uclValue3.deDaibiki_shinadai_kingaku = daibiki_shinadai_kingaku2
                End If

            End If

            ' Only controls whose exact type is LabelEx and whose Name is one of the three amount
            ' names are reset to "0"; other labels are left alone.
            If clsCtrl.GetType.Equals(GetType(Controls.LabelEx)) Then
                Select Case CType(clsCtrl, Controls.LabelEx).Name
                    Case "ryokin_unchin_amt", "tokushu_ryokin_amt", "unchin_total_amt"
                        CType(clsCtrl, Controls.IControlEx).Value = "0"
                End Select
            End If

            Dim strGruopNo As String = argControl.Owner.Name

            'サブファンクションの場合は再帰処理を行う
            If uclValue.Contains(argControl.Owner.GetType) Or argControl.Owner.GetType.Equals(GetType(Controls.CollapsePanel)) Then
                Dim m_hsControl As Hashtable

                ' Each column of dtSetting names a key in the owner's m_hsControl, and the first
                ' row holds that key's setting.
                For i As Integer = 0 To dtSetting.Columns.Count - 1

                    m_hsControl = Nothing

                    ' The table comes from the owner if its base type is CollapseGroupBox, or from
                    ' a PanelEx cast if its type is in uclValue. Otherwise the column is skipped,
                    ' for example for a CollapsePanel owner.
                    If argControl.Owner.GetType.BaseType.Equals(GetType(Controls.CollapseGroupBox)) Then
                        m_hsControl = CType(argControl.Owner, Controls.CollapseGroupBox).m_hsControl
                    ElseIf uclValue.Contains(argControl.Owner.GetType) Then
                        ' サブファンクション
                        m_hsControl = CType(argControl.Owner, Controls.PanelEx).m_hsControl
                    Else
                        Continue For
                    End If

                    Dim strkey As String = dtSetting.Columns.Item(i).ColumnName

                    For Each Key As String In m_hsControl.Keys
                        ' Column names and table keys are compared case-insensitively.
                        If strkey.ToLower = Key.ToLower Then
                            ' The setting value is padded to ten characters and its second
                            ' character is taken: "10" gives "0" and is cleared, "11" gives "1"
                            ' and is kept, and a one-character "0" gives a space and is also kept.
                            Dim strSetting As String = DBHelper.GetString(dtSetting.Rows(0).Item(i)).PadRight(10).Substring(1, 1)

                            For Each tmpCtrl As Windows.Forms.Control In CType(m_hsControl(Key), List(Of Windows.Forms.Control))
                                ' The branches are tried in order, so a non-"0" setting or a
                                ' disabled control stops processing before any type-specific
                                ' reset.
                                If strSetting <> "0" Then
                                    ' 処理を行わない
                                ElseIf tmpCtrl.Enabled = False Then
                                    '次ページの場合　処理なし
                                ElseIf tmpCtrl.GetType.Equals(GetType(Windows.Forms.Panel)) Then
                                    'ラジオボタンを初期化
                                    Dim cnt As Integer = CType(tmpCtrl, Panel).Controls.Count
                                    CType(CType(tmpCtrl, Panel).Controls(cnt - 1), Controls.RadioButtonEx).Checked = True
                                ElseIf tmpCtrl.GetType.Equals(GetType(Controls.FlexGridEx)) Then
                                    Dim tmpDt As DataTable
                                    ' Cloning keeps the grid's columns but not its rows; the
                                    ' DataSource must be a non-null DataTable, or this line
                                    ' throws.
                                    tmpDt = CType(CType(tmpCtrl, Controls.FlexGridEx).DataSource, DataTable).Clone
                                    tmpDt.Rows.Clear()
                                    CType(tmpCtrl, Controls.FlexGridEx).DataSource = tmpDt

                                ElseIf Not tmpCtrl.GetType.Equals(GetType(Controls.RadioButtonEx)) Then
                                    ' Any other listed control except a lone RadioButtonEx must
                                    ' implement IControlEx, and its Value is emptied.
                                    CType(tmpCtrl, Controls.IControlEx).Value = ""
                                End If
                            Next

                        End If
                    Next

                Next

            End If
        Next
    End Sub

    ''' <summary>
    ''' 次位置にカーソルを移動します
    ''' </summary>
    ''' <param name="Control">移動するコントロール</param>
    ''' <param name="Location">移動する場所(数字は以下のように指定します)
    ''' 1=先頭 その他=末尾</param>
    ''' <remarks></remarks>
    Public Shared Sub SetCursor(ByVal Control As Controls.EditBase, ByVal Location As Integer)
        ' Location 1 puts the caret at the start; any other value sets SelectionStart to MaxLength
        ' to put it after the text. In both branches, HighLightText is switched off and the
        ' position is set before Focus is called.
        If Location = 1 Then
            Control.HighLightText = False
            Control.SelectionStart = 0
            Control.Focus()
        Else
            Control.HighLightText = False
            Control.SelectionStart = Control.MaxLength
            Control.Focus()
        End If

    End Sub

#End Region

End Class
