' Sets up a collapsible group box for delivery-designation input. On load it fills four dropdowns
' from code-master lookups and records which controls belong to which field key. Picking service
' code "6" in the add-service combo enables the date text box, its label and its calendar button.
' Any other code clears the date and disables them. Clicking the location-flag label toggles its
' checkbox.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection

Partial Public Class ucl420107H02P01V01_Value_08_01
    Inherits CollapseGroupBox
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The setup is skipped in the designer, so the designer never runs the code-master
        ' lookups.
        If Not Me.DesignMode Then
            'コントロール変数の初期化
            m_hsControl = New Hashtable()

            'Itemsを生成
            Dim items As New DropDownItems()
            ' A blank key and text go first, so the first-choice combo can be left without a
            ' location.
            items.Add("", "")

            '指定場所 第1,2希望
            Dim tbl_t070 As DataTable = T070CodMst.GetCodeListSort("配達指定場所コード区分")

            For Each row As DataRow In tbl_t070.Rows

                Dim Haitatsu_key As String = row("code_no").ToString.Trim()
                Dim Haitatsu_val As String = row("code_nm").ToString.Trim()
                items.Add(Haitatsu_key, Haitatsu_val)
            Next
            cmbShiteibasyo_kibou1.SetItems(items)

            '指定場所第2希望
            Dim items2 As New DropDownItems()
            items2.Add("", "")
            ' The same category is queried again into its own item list, so the second-choice
            ' combo gets its own items, also led by a blank entry.
            Dim tbl_t070_2 As DataTable = T070CodMst.GetCodeListSort("配達指定場所コード区分")

            For Each row As DataRow In tbl_t070_2.Rows

                Dim Haitatsu_key As String = row("code_no").ToString.Trim()
                Dim Haitatsu_val As String = row("code_nm").ToString.Trim()
                items2.Add(Haitatsu_key, Haitatsu_val)
            Next
            cmbShiteibasyo_kibou2.SetItems(items2)

            'Itemsを生成
            Dim items1 As New DropDownItems()

            'チャイム区分
            Dim tbl_t070_3 As DataTable = T070CodMst.GetCodeList("チャイム区分")

            ' No blank entry is added here, so the chime combo offers only the codes the category
            ' returns.
            For Each row As DataRow In tbl_t070_3.Rows

                Dim Haitatsu_key As String = row("code_no").ToString.Trim()
                Dim Haitatsu_val As String = row("code_nm").ToString.Trim()
                items1.Add(Haitatsu_key, Haitatsu_val)
            Next
            cmbShiteibasyo_chime.SetItems(items1)

            ' Each field key maps to a list of controls, so one key can cover several controls,
            ' e.g. the date key holds both the text box and its calendar button.
            m_hsControl("haitatsushitei_sbt") = New List(Of Control) From {chkHaitatsushitei_sbt, CmbAddService}
            m_hsControl("haitatsushitei_ymd") = New List(Of Control) From {txtHaitatsushitei_ymd, btnHaitatsushitei_ymd}
            m_hsControl("haitatsushitei_zon_kbn") = New List(Of Control) From {cmbHaitatsushitei_zon_kbn}
            m_hsControl("cvs_hanbetsu_cd") = New List(Of Control) From {chkShiteibasyo_Flg}
            m_hsControl("cvs_gyosya_cd") = New List(Of Control) From {cmbShiteibasyo_kibou1}
            m_hsControl("cvs_cvs_cd") = New List(Of Control) From {cmbShiteibasyo_kibou2}
            m_hsControl("cvs_tenpo_cd") = New List(Of Control) From {cmbShiteibasyo_chime}
            'コントロールの登録
            m_Controls.Add(chkHaitatsushitei_sbt)
            m_Controls.Add(CmbAddService)
            ' Only codes 0, 6, 7 and 8 are offered, and of these only "6" enables date entry.
            CmbAddService.SetItems(True, "AND code_no IN ('0', '6', '7', '8')")
            m_Controls.Add(txtHaitatsushitei_ymd)
            m_Controls.Add(cmbHaitatsushitei_zon_kbn)
            cmbHaitatsushitei_zon_kbn.SetItems()
            m_Controls.Add(chkShiteibasyo_Flg)
            m_Controls.Add(cmbShiteibasyo_kibou1)
            m_Controls.Add(cmbShiteibasyo_kibou2)
            m_Controls.Add(cmbShiteibasyo_chime)

        End If
    End Sub

    Private Sub btnHaitatsushitei_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHaitatsushitei_ymd.Click

        'カレンダーの表示
        Using form As New SubDateForm

            If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The date is written only when the dialog returns OK; on cancel the text box
                ' keeps its current value.
                txtHaitatsushitei_ymd.Value = form.SelectDate
            End If
        End Using
    End Sub

    Private Sub CmbAddService_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAddService.SelectedIndexChanged
        ' Selected value "6" is the only case that enables the date controls.
        If DBHelper.GetString(CmbAddService.SelectedValue).Trim() = "6" Then
            lblHaitatsushitei_ymd.Enabled = True
            txtHaitatsushitei_ymd.Enabled = True
            btnHaitatsushitei_ymd.Enabled = True
        Else
            ' The text is cleared before disabling, so a date entered under code "6" is not kept
            ' after switching to another service.
            txtHaitatsushitei_ymd.Text = ""
            txtHaitatsushitei_ymd.Enabled = False
            lblHaitatsushitei_ymd.Enabled = False
            btnHaitatsushitei_ymd.Enabled = False
        End If
    End Sub

    Private Sub lblShiteibasyo_Flg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblShiteibasyo_Flg.Click
        Dim chk As CheckBox = chkShiteibasyo_Flg
        ' Clicking the label flips the checkbox: unchecked becomes checked, and checked becomes
        ' unchecked.
        If chk.Checked = False Then
            chk.Checked = True
        Else
            If chk.Checked = True Then
                chk.Checked = False
            End If
        End If
    End Sub
End Class
