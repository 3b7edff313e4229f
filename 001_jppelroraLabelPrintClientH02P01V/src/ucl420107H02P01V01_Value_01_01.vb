' A user control for entering order dates and reference numbers. When loaded at run time it fills
' m_hsControl, which maps each field key to the controls that edit that field, and m_Controls, a
' flat list of the input controls alone. Each date button opens a SubDateForm dialog and copies
' the chosen date into its paired textbox. The customer management number box clears its own text
' whenever half-width entry contains characters it rejects.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class ucl420107H02P01V01_Value_01_01

    ''' <summary>
    ''' Among the handlers shown, only the delivery-date button sets this flag, and only when a date
    ''' is accepted. Nothing shown resets it to False.
    ''' </summary>
    Public IsTextChange As Boolean = False 'テキスト変化チェック

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setup runs only at run time. In the designer both collections stay unfilled.
        If DesignMode = False Then
            m_hsControl = New Hashtable
            Dim lstControl As List(Of Control)

            lstControl = New List(Of Control)
            lstControl.Add(txtUketsuke_ymd)
            m_hsControl.Item("uketsuke_ymd") = lstControl

            lstControl = New List(Of Control)
            lstControl.Add(txtHaisoyoteidd_ymd)
            lstControl.Add(btnHaisoyoteidd_ymd)
            m_hsControl.Item("haisoyoteidd_ymd") = lstControl

            ' Panel1 is grouped with the two radio buttons, so the key haisoyoteitime_kbn covers
            ' the container as well as both options.
            lstControl = New List(Of Control)
            lstControl.Add(Panel1)
            lstControl.Add(rdoHaisoyoteitime_kbn1)
            lstControl.Add(rdoHaisoyoteitime_kbn2)
            m_hsControl.Item("haisoyoteitime_kbn") = lstControl

            lstControl = New List(Of Control)
            lstControl.Add(txtSyukka_kigen_ymd)
            lstControl.Add(btnSyukka_kigen_ymd)
            m_hsControl.Item("syukka_kigen_ymd") = lstControl

            lstControl = New List(Of Control)
            lstControl.Add(txtTochaku_kigen_ymd)
            lstControl.Add(btnTochaku_kigen_ymd)
            m_hsControl.Item("tochaku_kigen_ymd") = lstControl

            ' Fields with a single control still get a one-element list, so every map value has
            ' the same List(Of Control) shape.
            m_hsControl.Item("okyakusama_kanri_no") = New List(Of Control)(New Control() {txtOkyakusama_kanri_no})
            m_hsControl.Item("jyuchu_no") = New List(Of Control)(New Control() {txtJyuchu_no})
            m_hsControl.Item("tsuiseki_no") = New List(Of Control)(New Control() {txtTsuiseki_no})
            m_hsControl.Item("daihyo_tsuiseki_no") = New List(Of Control)(New Control() {txtDaihyo_tsuiseki_no})

            ' すべてのコントロールをメンバーコントロールにセット
            m_Controls.Add(txtUketsuke_ymd)
            ' m_Controls holds only the value-bearing controls. The date buttons and Panel1 appear
            ' in the map but are left out here.
            m_Controls.Add(txtHaisoyoteidd_ymd)
            m_Controls.Add(rdoHaisoyoteitime_kbn1)
            m_Controls.Add(rdoHaisoyoteitime_kbn2)
            m_Controls.Add(txtSyukka_kigen_ymd)
            m_Controls.Add(txtTochaku_kigen_ymd)
            m_Controls.Add(txtOkyakusama_kanri_no)
            m_Controls.Add(txtJyuchu_no)
            m_Controls.Add(txtTsuiseki_no)
            m_Controls.Add(txtDaihyo_tsuiseki_no)
        End If
    End Sub

    ''' <summary>
    ''' 受付日
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUketsuke_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim subKayuofrom = New SubDateForm()
        Dim reka = subKayuofrom.ShowDialog()
        ' The textbox changes only when the dialog returns OK. Cancel or closing the dialog keeps
        ' the current value.
        If reka = Windows.Forms.DialogResult.OK Then
            txtUketsuke_ymd.Value = subKayuofrom.SelectDate
        End If
    End Sub

    ''' <summary>
    ''' 発送予定日時クリックイベント
    ''' </summary>
    ''' <param name="sender">発送予定日時  FunctionButton</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnHaisoyoteidd_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHaisoyoteidd_ymd.Click
        Dim subHaisoyoteiDateForm = New SubDateForm()
        Dim reka = subHaisoyoteiDateForm.ShowDialog()
        If reka = Windows.Forms.DialogResult.OK Then
            ' The flag is set before the value is assigned, so it is already True when the
            ' assignment takes effect.
            IsTextChange = True
            txtHaisoyoteidd_ymd.Value = subHaisoyoteiDateForm.SelectDate
        End If
        ' SelectDate is read before this call. ShowDialog does not dispose the form, so it is
        ' released here explicitly.
        subHaisoyoteiDateForm.Dispose()
    End Sub

    ''' <summary>
    ''' 出荷期限日
    ''' </summary>
    ''' <param name="sender">出荷期限日  FunctionButton</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnSyukka_kigen_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyukka_kigen_ymd.Click
        Dim frmSubDate = New SubDateForm()
        Dim result = frmSubDate.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            txtSyukka_kigen_ymd.Value = frmSubDate.SelectDate
        End If
        frmSubDate.Dispose()
    End Sub

    ''' <summary>
    ''' 到着期限日
    ''' </summary>
    ''' <param name="sender">到着期限日  FunctionButton</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnTochaku_kigen_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTochaku_kigen_ymd.Click
        Dim frmSubDate = New SubDateForm()
        Dim result = frmSubDate.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            txtTochaku_kigen_ymd.Value = frmSubDate.SelectDate
        End If
        frmSubDate.Dispose()
    End Sub

    ''' <summary>
    ''' お客様側管理番号  TextChanged
    ''' </summary>
    ''' <param name="sender">お客様側管理番号  TextBox</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub txtOkyakusama_kanri_no_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOkyakusama_kanri_no.TextChanged
        Dim objTextBox = CType(sender, TextBox)
        Try
            ' The check runs only when the IME is disabled, meaning half-width entry is expected.
            ' With any other ImeMode, all text is accepted.
            If objTextBox.ImeMode = Windows.Forms.ImeMode.Disable Then
                Dim tarxt As String = objTextBox.Text
                ' 文字数と文字幅が異なっている場合は全角が入っているので、
                ' 半角入力時は全文字をクリアする
                If tarxt.Length <> System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(tarxt) Then
                    objTextBox.Text = String.Empty
                    ' Setting Text raises TextChanged again. The re-entry sees an empty string,
                    ' which passes both checks, so it does not loop.
                    Exit Sub
                End If
                ' 入力された文字が半角英数字記号半角スペースでない場合に文字をクリアする
                If Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(tarxt) Then
                    tarxt = String.Empty
                    objTextBox.Text = tarxt
                End If
            End If
        Catch ex As Exception
            '何も制御しない
        End Try

    End Sub

End Class
