' Drives a user control for entering label attributes (fragile, bottles, no stacking, perishable,
' this side up), size, cooling type, parcel count, order date and a collect-amount consolidation
' checkbox. On load it binds the size dropdown through setSize and registers the input controls in
' m_hsControl, keyed by Head field name, and in m_Controls. SetInitData copies a record's Head
' values into the controls. SetView computes an initial cash-on-delivery class from the record's
' input kind, sets the consolidation checkbox and parcel count field from it, and returns True
' only when that class ends as "2". Option Strict Off lets setSize read dropdown items through
' late binding.
Option Strict Off
Imports System.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection

Public Class ucl420107H02P01V01_Value_07_02

    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The guard keeps the size lookup and control registration from running in the designer,
        ' where setSize would otherwise query T050YpkSiz.
        If Not Me.DesignMode Then
            '自身の高さを調整
            '20111215 add start
            setSize("01")
            '20111215 add end

            'Listの生成
            m_hsControl = New Hashtable
            ' Keys are Head field names; horei_sbt maps to all three radio buttons plus their
            ' panel, so one key can stand for several controls.
            m_hsControl.Add("waremono_kbn", New List(Of Control) From {chkWaremono_kbn})
            m_hsControl.Add("binrui_kbn", New List(Of Control) From {chkBinrui_kbn})
            m_hsControl.Add("shitadumi_ng_kbn", New List(Of Control) From {chkShitadumi_ng_kbn})
            m_hsControl.Add("namamono_kbn", New List(Of Control) From {chkNamamono_kbn})
            m_hsControl.Add("sakasama_ng_kbn", New List(Of Control) From {chkSakasama_ng_kbn})
            m_hsControl.Add("size_kbn", New List(Of Control) From {cmbSize_kbn})
            m_hsControl.Add("horei_sbt", New List(Of Control) From {rdoHorei_sbt0, rdoHorei_sbt1, rdoHorei_sbt2, Me.PnlHorei_sbt})
            m_hsControl.Add("yuso_kosu", New List(Of Control) From {txtYuso_kosu})
            m_hsControl.Add("hikikaekin_syuyaku_kbn", New List(Of Control) From {Me.chkHikikaekin_syuyaku_kbn})
            m_hsControl.Add("field_yobi07", New List(Of Control) From {Me.txtOrder_ymd}) '20111202

            ' Only input controls go into m_Controls, in this order; the panel and the labels are
            ' left out.
            m_Controls.Add(chkWaremono_kbn)
            m_Controls.Add(chkBinrui_kbn)
            m_Controls.Add(chkShitadumi_ng_kbn)
            m_Controls.Add(chkNamamono_kbn)
            m_Controls.Add(chkSakasama_ng_kbn)
            m_Controls.Add(cmbSize_kbn)
            '20110331 追加 start
            m_Controls.Add(txtOrder_ymd)
            m_Controls.Add(rdoHorei_sbt0)
            m_Controls.Add(rdoHorei_sbt1)
            m_Controls.Add(rdoHorei_sbt2)
            '20110331 追加 end
            m_Controls.Add(txtYuso_kosu)
            m_Controls.Add(chkHikikaekin_syuyaku_kbn)
        End If
    End Sub

#Region "公開メソッド"

    ''' <summary>
    ''' ビュー設定(個別対応)
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Function SetView(ByVal argData As T070DpcPlnTrxData) As Boolean
                
        ' The caller's motochaku_sbt and daibiki_sbt are saved here because the block below may
        ' overwrite them for the class selection.
        Dim motochaku_sbt As String
        motochaku_sbt = argData.Head.motochaku_sbt

        Dim daibiki_sbt As String
        daibiki_sbt = argData.Head.daibiki_sbt

        ' Unless the Head already holds motochaku "0" with daibiki "1", the consolidation checkbox
        ' is cleared and hidden and the Head is forced to "0"/"1" so the Biz calls below see that
        ' pair; e.g. "1"/"0" becomes "0"/"1" during the selection.
        If argData.Head.motochaku_sbt = "0" And argData.Head.daibiki_sbt = "1" Then
        Else
            Me.chkHikikaekin_syuyaku_kbn.Visible = False
            Me.chkHikikaekin_syuyaku_kbn.Checked = False
            Me.lblHikikaekin_syuyaku_kbn.Visible = False
            argData.Head.motochaku_sbt = "0"
            argData.Head.daibiki_sbt = "1"
        End If

        '冷凍・冷蔵行を取得する
        Dim t070row As DataRow
        ' 要望No.00015 動的ドロップダウン仕様変更対応 ADD Start
        t070row = T070SigStgMst.FindByPrimaryKey("25", argData.Head.horei_sbt)
        ' 要望No.00015 動的ドロップダウン仕様変更対応 ADD End
        If t070row Is Nothing Then
            Return False
        End If

        ' Blank or null ids are filled from SystemContext; case "7" below uses all three for the
        ' member lookup.
        If (Core.ReplaceNullValueAsString(argData.Head.com_member_id, "").Trim() = "") Then
            argData.Head.com_member_id = SystemContext.ComMemberID
        End If

        If (Core.ReplaceNullValueAsString(argData.Head.com_pc_id, "").Trim() = "") Then
            argData.Head.com_pc_id = SystemContext.ComPcID
        End If

        If (Core.ReplaceNullValueAsString(argData.Head.login_user_id, "").Trim() = "") Then
            argData.Head.login_user_id = SystemContext.LoginUserID
        End If

        Dim dt_sikibetu As New DataTable
        Dim row As DataRow = Nothing
        Dim dt_daibiki_zennou As New DataTable
        Dim syoki_daibiki_kbn As String = String.Empty
        Dim dt_tyokusetu As New DataTable
        Dim dt_zenkoku As New DataTable

        ' A failed Biz call, a missing member row or an unknown input kind falls back to "1". In
        ' case "7", a siten_ren_kahi_kbn other than "1" or "2" only shows a message and leaves the
        ' class empty, which later takes the non-"2" path.
        Dim sbt As String = argData.Head.input_kbn
        Select Case sbt
            Case "1", "3", "2", "4"
                If Biz.BizCommon.GetDaibikiKbnStandard(argData, row, dt_daibiki_zennou, syoki_daibiki_kbn, Biz.BizCommon.GETKIND.Normal) = False Then
                    syoki_daibiki_kbn = "1"
                End If
            Case "5" '受付削除 20110324 追加
                '代引区分の算出(出荷の場合）
                If Biz.BizCommon.GetDaibikiKbnSyukka(argData, row, dt_daibiki_zennou, syoki_daibiki_kbn, Biz.BizCommon.GETKIND.Normal) = False Then
                    syoki_daibiki_kbn = "1"
                End If
            Case "7"
                Dim dr As DataRow
                dr = T070MemberLinDic.GetMemberLinDic(argData.Head.com_member_id, argData.Head.com_pc_id, argData.Head.login_user_id)
                If Not dr Is Nothing Then
                    ' "1" selects the ShitenCyokusetsu rule, which also takes dt_tyokusetu; "2"
                    ' selects the Zenkoku rule, which additionally takes dt_zenkoku.
                    If dr("siten_ren_kahi_kbn").ToString = "1" Then
                        If Biz.BizCommon.GetDaibikiKbnShitenCyokusetsu(argData, row, dt_daibiki_zennou, dt_tyokusetu, syoki_daibiki_kbn, Biz.BizCommon.GETKIND.Normal) = False Then
                            syoki_daibiki_kbn = "1"
                        End If
                    ElseIf dr("siten_ren_kahi_kbn").ToString = "2" Then
                        If Biz.BizCommon.GetDaibikiKbnZenkoku(argData, row, dt_daibiki_zennou, dt_tyokusetu, dt_zenkoku, syoki_daibiki_kbn, Biz.BizCommon.GETKIND.Normal) = False Then
                            syoki_daibiki_kbn = "1"
                        End If
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019048"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    WriteTraceLog.Write("論理矛盾", "支店連携可否区分が取得できませんでした。")
                    syoki_daibiki_kbn = "1"
                End If
            Case Else
                WriteTraceLog.Write("論理矛盾", "argData.Head.input_kbn（画面の種別）が存在しません。")
                syoki_daibiki_kbn = "1"
        End Select

        '元着払＝０：着払かつ、代引区分（初期化値３）＝１：通常代引
        argData.Head.motochaku_sbt = motochaku_sbt
        ' Together with the line above, writes the saved caller values back so the forced "0"/"1"
        ' only applied to the selection.
        argData.Head.daibiki_sbt = daibiki_sbt

        '再発行(20111028 追加) start
        '再発行の場合で、数量をチェックする
        '再発行の場合で、数量が１である場合、代引区分を１：代引と同様として設定する
        If syoki_daibiki_kbn = "2" AndAlso argData.Head.print_no.Equals(String.Empty) = False Then
            ' For a reprint, a class of "2" is lowered to "1" when the first stored print row has
            ' yobi9_kbn "1"; e.g. "2" with yobi9_kbn "1" becomes "1", so the checkbox is hidden
            ' and False returned.
            Dim dt_t070 As DataTable = T070PrtLblCnfMst.GetPrintNoData(argData, argData.Head.print_no)
            If dt_t070.Rows.Count > 0 Then
                Dim suryou As String = Core.ReplaceNullValueAsString(dt_t070.Rows(0).Item("yobi9_kbn"), String.Empty).Trim()
                If suryou.Equals("1") = True Then
                    syoki_daibiki_kbn = "1"
                End If
            End If
        End If
        '再発行(20111028 追加) end

        '20110212 郵便物全者検索必須化 start
        '初期化の設定
        If syoki_daibiki_kbn <> "2" Then
            ' コントロール非表示
            Me.chkHikikaekin_syuyaku_kbn.Visible = False
            ' Any class other than "2" hides and unchecks the checkbox; the parcel count field is
            ' then hidden and emptied only when the restored Head holds "0"/"1", otherwise shown.
            Me.chkHikikaekin_syuyaku_kbn.Checked = False
            Me.lblHikikaekin_syuyaku_kbn.Visible = False

            '引換金額集約区分
            '1：集約不可（本人限定業務）又は本人限定業務を含む場合
            If argData.Head.motochaku_sbt = "0" And argData.Head.daibiki_sbt = "1" Then
                Me.lblYuso_kosu.Visible = False
                Me.txtYuso_kosu.Visible = False
                Me.txtYuso_kosu.Text = String.Empty
            Else
                Me.lblYuso_kosu.Visible = True
                Me.txtYuso_kosu.Visible = True
            End If
            Return False
        End If
        '20110212 郵便物全者検索必須化 end

        '手入力必須 つまり０がでたので非表示にする
        Me.chkHikikaekin_syuyaku_kbn.Visible = False
        Me.lblHikikaekin_syuyaku_kbn.Visible = False
        '引換金額集約区分
        '1：集約不可（本人限定業務）又は本人限定業務を含む場合
        If argData.Head.motochaku_sbt = "0" And argData.Head.daibiki_sbt = "1" Then
            ' For class "2" the checkbox stays hidden but carries a value: checked when the
            ' caller's Head holds "0"/"1", unchecked otherwise; parcel count is shown.
            Me.chkHikikaekin_syuyaku_kbn.Checked = True
        Else
            Me.chkHikikaekin_syuyaku_kbn.Checked = False
        End If
        Me.lblYuso_kosu.Visible = True
        Me.txtYuso_kosu.Visible = True
        Return True

    End Function

    ''' <summary>
    ''' サイズドロップダウン取得
    ''' </summary>
    ''' <param name="sizeKbn"></param>
    ''' <remarks></remarks>
    Public Sub setSize(ByVal sizeKbn As String) '20110311 追加
        '選択されているVALUE値を記憶
        Dim selectedSize As String = String.Empty
        ' The current selection is captured first because assigning a new DataSource replaces the
        ' list it points into.
        If Not Me.cmbSize_kbn.SelectedValue Is Nothing Then
            selectedSize = Me.cmbSize_kbn.SelectedValue.ToString
        End If

        '再設定
        Me.cmbSize_kbn.ValueMember = "VALUE"
        ' Value and display members are set before the DataSource so the new table binds by its
        ' VALUE and TEXT columns.
        Me.cmbSize_kbn.DisplayMember = "TEXT"

        Dim nonData As Boolean = False
        Dim dt As New DataTable

        ' 20111121 欧州#7100 サイズの連動 START
        If sizeKbn.Equals("**") Then
            ' For "**" the list is a single row with VALUE "060" and blank text, without a leading
            ' blank row.
            dt.Columns.Add("VALUE", GetType(String))
            dt.Columns.Add("TEXT", GetType(String))
            Dim dr2 As DataRow = dt.NewRow()
            dr2("VALUE") = "060"
            dr2("TEXT") = String.Empty
            dt.Rows.Add(dr2)
        Else
            ' Otherwise rows for the class come from T050YpkSiz, and a blank row is inserted at
            ' index 0 so an empty selection stays possible.
            dt = T050YpkSiz.FindByPrimaryKey(sizeKbn)
            Dim dr2 As Data.DataRow
            dr2 = dt.NewRow
            dr2("VALUE") = String.Empty
            dr2("TEXT") = String.Empty
            dt.Rows.InsertAt(dr2, 0)
        End If
        ' 20111121 欧州#7100 サイズの連動 END

        Me.cmbSize_kbn.DataSource = dt

        ' The old selection is restored by trimmed VALUE; the loop has no Exit For, so the last
        ' match wins. nonData is True when a match was found. On first load selectedSize is empty
        ' and the blank row at index 0 matches it.
        For i As Integer = 0 To Me.cmbSize_kbn.Items.Count - 1
            If Me.cmbSize_kbn.Items(i)("VALUE").ToString.Trim = selectedSize.Trim Then
                Me.cmbSize_kbn.SelectedIndex = i
                nonData = True
            End If
        Next

        ' The message appears only when a non-blank previous value is absent from the rebuilt
        ' list, e.g. "060" selected and the list reloaded for a class without it.
        If Not nonData And Not selectedSize.Trim = String.Empty Then
            MessageBox.Show("このサイズがありません。",
                                         "エラー",
                                         MessageBoxButtons.OK,
                                         MessageBoxIcon.Error)
        End If
    End Sub

    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxData)

        'サイズ 
        If argData.Head.size_kbn IsNot Nothing Then
            'サイズ区分によってVALUEの値を変更
            If argData.Head.size_kbn.Trim = "" Then
                ' A blank size selects VALUE "0"; a null size leaves the dropdown as it is.
                Me.cmbSize_kbn.SelectedValue = "0"
            Else
                Me.cmbSize_kbn.SelectedValue = argData.Head.size_kbn
            End If
        End If

        '保冷種別 
        If argData.Head.horei_sbt IsNot Nothing Then
            ' Cooling type starts at 0; "2" is applied only when freezing is permitted, otherwise
            ' 0 stays checked.
            Me.rdoHorei_sbt0.Checked = True
            If argData.Head.horei_sbt = "0" Then
                Me.rdoHorei_sbt0.Checked = True
            ElseIf argData.Head.horei_sbt = "1" Then
                Me.rdoHorei_sbt1.Checked = True
            ElseIf argData.Head.horei_sbt = "2" Then
                ' With no or blank destination member the own MemberDic flag must be "1";
                ' otherwise the destination member's flag from GetFrzUtlPbyFlg decides.
                If Not argData.Head.saki_com_member_id Is Nothing Then
                    If argData.Head.saki_com_member_id.Trim = "" Then '発の場合
                        '20120413 追加
                        If SystemContext.MemberDic.FrzUtlPbyFlg = "1" Then
                            Me.rdoHorei_sbt2.Checked = True
                        End If
                    Else
                        If Entity.T070MemberDic.GetFrzUtlPbyFlg(argData.Head.saki_com_member_id, argData.Head.saki_com_pc_id) Then
                            Me.rdoHorei_sbt2.Checked = True
                        End If
                    End If
                Else
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "1" Then
                        Me.rdoHorei_sbt2.Checked = True
                    End If
                End If
            End If
        End If

        'こわれもの 
        If argData.Head.waremono_kbn IsNot Nothing Then
            ' Each attribute checkbox is reset then checked only for "1"; a null Head value leaves
            ' the checkbox unchanged.
            Me.chkWaremono_kbn.Checked = False
            If argData.Head.waremono_kbn = "1" Then
                Me.chkWaremono_kbn.Checked = True
            End If
        End If

        'なまもの 
        If argData.Head.namamono_kbn IsNot Nothing Then
            Me.chkNamamono_kbn.Checked = False
            If argData.Head.namamono_kbn = "1" Then
                Me.chkNamamono_kbn.Checked = True
            End If
        End If

        'ビン類 
        If argData.Head.binrui_kbn IsNot Nothing Then
            Me.chkBinrui_kbn.Checked = False
            If argData.Head.binrui_kbn = "1" Then
                Me.chkBinrui_kbn.Checked = True
            End If
        End If

        '逆さま厳禁 
        If argData.Head.sakasama_ng_kbn IsNot Nothing Then
            Me.chkSakasama_ng_kbn.Checked = False
            If argData.Head.sakasama_ng_kbn = "1" Then
                Me.chkSakasama_ng_kbn.Checked = True
            End If
        End If

        '下積み厳禁 
        If argData.Head.shitadumi_ng_kbn IsNot Nothing Then
            Me.chkShitadumi_ng_kbn.Checked = False
            If argData.Head.shitadumi_ng_kbn = "1" Then
                Me.chkShitadumi_ng_kbn.Checked = True
            End If
        End If

        '20111202
        '注文日
        If argData.Head.field_yobi07 IsNot Nothing Then
            ' The order date text is taken through DBHelper.GetString; a null field leaves the box
            ' unchanged.
            Me.txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07.ToString)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' 注文日ボタンクリック時にカレンダーを表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOrder_ymd_Click(sender As System.Object, e As System.EventArgs) Handles btnOrder_ymd.Click
        ' The date dialog is modal; only OK writes SelectDate into the order date, cancel keeps
        ' the old value, and the form is disposed afterwards.
        Dim frmDate As New SubDateForm

        If frmDate.ShowDialog() = DialogResult.OK Then
            Me.txtOrder_ymd.Value = frmDate.SelectDate
        End If
        frmDate.Dispose()
    End Sub

End Class
