' Fills the dropdowns of a collapsible group box from code master tables when it loads at run
' time, then registers its input controls in two collections: m_hsControl, a Hashtable that maps
' field names such as "tomeoki_kikan" to lists of controls, and m_Controls. The load handler must
' run before SetInitData or any code that reads those collections, because the hashtable is only
' created there. The date button fills the date text box from a date dialog, and clicking the
' label toggles the checkbox.
Option Strict Off

Partial Public Class ucl420107H02P01V01_Value_08
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox

    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Skipped in the designer so no code tables are queried there, which also leaves
        ' m_hsControl unset in design view.
        If Me.DesignMode = False Then

            '送達可能日時
            Dim cmb20_1 As New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDownItems
            ' A blank first item lets the user leave the field unselected.
            cmb20_1.Add("", "")

            ' Each row adds its trimmed code_no as the value, and its constant01 column rather
            ' than code_nm as the shown text.
            Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070SigStgMst.GetCodeList("57")
            For Each dr As DataRow In dt.Rows
                Dim code_no As String = dr("code_no").ToString().Trim
                Dim code_nm As String = dr("constant01").ToString().Trim
                cmb20_1.Add(code_no, code_nm)
            Next
            cmbTomeoki_kikan.SetItems(cmb20_1)

            ' Filled by the combo's own method, with the False and empty-string arguments passed
            ' as they stand.
            cmbHaitatsushitei_zon_kbn.SetItems_SysCodSort(False, String.Empty)

            ' Created fresh on each load, so any earlier table is replaced.
            Me.m_hsControl = New Hashtable
            '指定場所第１希望コード（CVS業者ｺｰﾄﾞ）
            Dim cmb20_14 As New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDownItems
            cmb20_14.Add("", "")

            ' The first and second preference combos are filled from the same code category,
            ' queried separately, and each gets its own blank entry.
            Dim dt14 As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeListSort("配達指定場所コード区分")

            For Each dr As DataRow In dt14.Rows
                Dim code_no14 As String = dr("code_no").ToString().Trim
                Dim code_nm14 As String = dr("code_nm").ToString().Trim
                cmb20_14.Add(code_no14, code_nm14)
            Next

            cmbShiteibasyo_kibou1.SetItems(cmb20_14)

            '指定場所第2希望コード（CVSコード）
            Dim cmb20_16 As New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDownItems
            cmb20_16.Add("", "")

            Dim dt16 As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeListSort("配達指定場所コード区分")

            For Each dr As DataRow In dt16.Rows
                Dim code_no16 As String = dr("code_no").ToString().Trim
                Dim code_nm16 As String = dr("code_nm").ToString().Trim
                cmb20_16.Add(code_no16, code_nm16)
            Next
            cmbShiteibasyo_kibou2.SetItems(cmb20_16)

            '指定場所チャイムコード
            Dim cmb20_17 As New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDownItems

            ' Unlike the other lists, no blank item is added, so this combo offers no empty
            ' choice.
            Dim dt17 As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeList("チャイム区分")
            For Each dr As DataRow In dt17.Rows
                Dim code_no17 As String = dr("code_no").ToString().Trim
                Dim code_nm17 As String = dr("code_nm").ToString().Trim
                cmb20_17.Add(code_no17, code_nm17)
            Next
            cmbShiteibasyo_chime.SetItems(cmb20_17)

            '****Add Start 2016/08/03
            ''追加情報（任意）
            Me.m_hsControl("haitatsushitei_ymd") = New List(Of Control) From {Me.txtHaitatsushitei_ymd, Me.btnHaitatsushitei_ymd}
            ' Keys are field names, and the date entry maps to both the text box and its button so
            ' they can be handled together.
            Me.m_hsControl("haitatsushitei_zon_kbn") = New List(Of Control) From {Me.cmbHaitatsushitei_zon_kbn}
            Me.m_hsControl("tomeoki_kikan") = New List(Of Control) From {Me.cmbTomeoki_kikan}
            ''--指定場所区分
            Me.m_hsControl("cvs_hanbetsu_cd") = New List(Of Control) From {Me.chkShiteibasyo_Flg}
            '--指定場所第１希望
            Me.m_hsControl("cvs_gyosya_cd") = New List(Of Control) From {Me.cmbShiteibasyo_kibou1}
            ''-- 指定場所第２希望
            Me.m_hsControl("cvs_cvs_cd") = New List(Of Control) From {Me.cmbShiteibasyo_kibou2}
            '指定場所チャイム
            Me.m_hsControl("cvs_tenpo_cd") = New List(Of Control) From {Me.cmbShiteibasyo_chime}
            '****Add End 2016/08/03
            m_Controls.Add(Me.cmbTomeoki_kikan)
            ' m_Controls takes the date text box but not its button, unlike the m_hsControl entry.
            m_Controls.Add(Me.txtHaitatsushitei_ymd)
            m_Controls.Add(Me.cmbHaitatsushitei_zon_kbn)
            m_Controls.Add(Me.chkShiteibasyo_Flg)
            m_Controls.Add(Me.cmbShiteibasyo_kibou1)
            m_Controls.Add(Me.cmbShiteibasyo_kibou2)
            m_Controls.Add(Me.cmbShiteibasyo_chime)


        End If

    End Sub

    Private Sub btnHaitatsushitei_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHaitatsushitei_ymd.Click
        Using dlg As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm
            ' Only an OK result copies the date, so cancelling leaves the text box unchanged, and
            ' Using disposes the dialog either way.
            Dim ret As DialogResult = dlg.ShowDialog()
            If ret = Windows.Forms.DialogResult.OK Then
                Me.txtHaitatsushitei_ymd.Value = dlg.SelectDate
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 初期値設定
    ''' </summary>
    ''' <param name="argData">T070データ１列内容</param>
    ''' <remarks></remarks>
    Public Sub SetInitData(ByVal argData As jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        Dim bSet As Boolean = False

        ' A null zone value leaves the combo as it was, and only the zone field is applied from
        ' the record head.
        If Not argData.Head.haitatsushitei_zon_kbn Is Nothing Then
            Me.cmbHaitatsushitei_zon_kbn.SelectedValue = argData.Head.haitatsushitei_zon_kbn

            bSet = True
        End If


    End Sub

    '******Add Start 2016/08/08 ここから
    '指定場所区分がクリックされたとき
    Private Sub lblShiteibasyo_Flg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShiteibasyo_Flg.Click
        ' Inverts the checkbox state, so the label acts as a second click target for it.
        If Me.chkShiteibasyo_Flg.Checked = False Then
            Me.chkShiteibasyo_Flg.Checked = True
        Else
            If Me.chkShiteibasyo_Flg.Checked = True Then
                Me.chkShiteibasyo_Flg.Checked = False
            End If
        End If
    End Sub
    '******Add End 2016/08/08 ここまで
End Class
