' A user control of entry fields for a label record: reception date, scheduled shipping date, a
' two-option time category, and three number fields. When loaded at runtime, it builds a table
' that maps control-key strings to the controls each key governs, and a flat list of the input
' controls. Date buttons open a date-picker dialog and copy the chosen date into the matching
' field. The customer management number box clears itself whenever its text breaks the half-width
' character rules.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Public Class ucl420107H02P01V01_Value_01_02

    Public IsTextChange As Boolean = False

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub



    ''' <summary>
    ''' フォームが読込まれた時に発生します。
    ''' </summary>
    ''' <param name="sender">イベント ソース</param>
    ''' <param name="e">イベント引数</param>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key-to-control tables are built only at runtime, not when the control is open in the
        ' designer.
        If Not Me.DesignMode Then

            '制御用文字列と、制御対象コントロールの関連付け
            m_hsControl = New Hashtable()

            Dim ctrlLst As List(Of Control)
            ctrlLst = New List(Of Control)
            ctrlLst.Add(txtUketsuke_ymd)
            m_hsControl("uketsuke_ymd") = ctrlLst

            ctrlLst = New List(Of Control)
            ctrlLst.Add(txtHaisoyoteidd_ymd)
            ctrlLst.Add(btnHaisoyoteidd_ymd)
            m_hsControl("haisoyoteidd_ymd") = ctrlLst

            ' The time-category key covers the panel and both radio buttons, so enabling or hiding
            ' it acts on the whole group.
            ctrlLst = New List(Of Control)
            ctrlLst.Add(Panel1)
            ctrlLst.Add(rdoHaisoyoteitime_kbn1)
            ctrlLst.Add(rdoHaisoyoteitime_kbn2)
            m_hsControl("haisoyoteitime_kbn") = ctrlLst


            m_hsControl("okyakusama_kanri_no") = New List(Of Control) From {txtOkyakusama_kanri_no}
            m_hsControl("jyuchu_no") = New List(Of Control) From {txtJyuchu_no}
            m_hsControl("tsuiseki_no") = New List(Of Control) From {txtTsuiseki_no}
            ' This list holds only input controls, leaving out the date button and the panel.
            m_Controls.Add(txtUketsuke_ymd)
            m_Controls.Add(txtHaisoyoteidd_ymd)
            m_Controls.Add(rdoHaisoyoteitime_kbn1)
            m_Controls.Add(rdoHaisoyoteitime_kbn2)
            m_Controls.Add(txtOkyakusama_kanri_no)
            m_Controls.Add(txtJyuchu_no)
            m_Controls.Add(txtTsuiseki_no)

        End If
    End Sub
    ''' <summary>受付日ボタンクリックイベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnUketsuke_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frmDay As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm()
        If frmDay.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtUketsuke_ymd.Value = frmDay.SelectDate
        End If

    End Sub
    ''' <summary>発送予定日時ボタンクリックイベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnHaisoyoteidd_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnHaisoyoteidd_ymd.Click

        Dim frmDay As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm()
        If frmDay.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The flag is set before the value is assigned, and this class never resets it.
            IsTextChange = True
            Me.txtHaisoyoteidd_ymd.Value = frmDay.SelectDate

        End If
        ' The dialog is disposed whether the user confirmed or cancelled.
        frmDay.Dispose()

    End Sub

    ''' <summary>
    ''' お客様管理番号の入力制限
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtOkyakusama_kanri_no_TextChanged(sender As Object, e As EventArgs) Handles txtOkyakusama_kanri_no.TextChanged
        Dim tx = DirectCast(sender, TextBox)
        Try
            ' The check runs only when the IME is disabled for this box.
            If tx.ImeMode = Windows.Forms.ImeMode.Disable Then
                Dim inp_txt = tx.Text
                ' In Shift_JIS a full-width character takes two bytes, so "AB" (2 chars, 2 bytes)
                ' passes, while "Aあ" (2 chars, 3 bytes) is cleared.
                If inp_txt.Length <> System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(inp_txt) Then
                    '全角入力の場合、テキストをクリア
                    tx.Text = String.Empty
                ElseIf Not Z01I01V01.Utility.Validator.IsDigitOrLetterOrSymbolOrHalfSpace(inp_txt) Then
                    '使用する文字保にないコードが含まれている場合テキストをクリア
                    tx.Text = String.Empty
                End If
            End If
        Catch
        End Try
    End Sub
End Class
