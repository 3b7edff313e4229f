' A user control that keeps one product line's values in public string fields and shows some of
' them in a name box, a weight box, a size combo box and an order date box. The values come from a
' product master row through SetValue, or from the first detail line of a transaction record
' through SetInitData. Both paths derive the amount as unit price times quantity. The Load handler
' registers the controls in m_hsControl by key and in m_Controls, but only at run time. The date
' button opens a modal picker and writes the chosen date back.
Option Strict Off

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection

Public Class ucl420107H02P01V01_Value_07_03

    ''' <summary>
    ''' Every value here is a string, including quantity, weight, unit price and amount; the numeric
    ''' ones hold "0" after Load or a clear, not an empty string.
    ''' </summary>
    Public shohin_cd As String         '商品コード
    Public shohin_nm As String         '商品名称（カナ）
    Public shohin_suryo As String      '商品数量
    Public shohin_jyuryo As String     '商品重量
    Public shohin_tanka As String      '商品単価
    Public tax_rate_kbn As String      '軽減税率対象フラグ
    Public shohin_kingaku As String    '商品金額
    '▼▼2020/01/16 ADD START 商品別　ロジック見直し
    Public shohin_biko01 As String      '商品備考01 
    Public shohin_biko02 As String      '商品備考02 
    Public shohin_biko03 As String      '商品備考03 
    Public shohin_biko04 As String      '商品備考04 
    Public shohin_biko05 As String      '商品備考05 
    Public shohin_biko06 As String      '商品備考06 
    Public shohin_biko07 As String      '商品備考07 
    Public shohin_biko08 As String      '商品備考08 
    Public shohin_biko09 As String      '商品備考09 
    Public shohin_biko10 As String      '商品備考10 
    '△△2020/01/16 ADD END 商品別　ロジック見直し

    Private Sub goirai_Load(sender As Object, e As EventArgs) Handles Me.Load

        'デザイン時はコントロールを初期化しない
        If Not DesignMode Then

            'コントロール用ハッシュマップを生成
            m_hsControl = New Hashtable
            Dim ary_Control As New List(Of Control)
            ' Each key maps to a one-element list, so a lookup by "field_yobi03" finds the check
            ' box and a lookup by "field_yobi07" finds the order date box.
            m_hsControl("shohin_nm") = New List(Of Control) From _
                           {txtShohin_nm}
            m_hsControl("shohin_jyuryo_amn") = New List(Of Control) From _
                           {txtShohin_jyuryo_amn}
            m_hsControl("field_yobi03") = New List(Of Control) From _
                           {chkTeikeigaiKikakugai_Flg}
            m_hsControl("size_kbn") = New List(Of Control) From _
                           {cmbAtsusa_kbn}
            m_hsControl("field_yobi07") = New List(Of Control) From _
                           {txtOrder_ymd}

            ' The same five controls also go into m_Controls, in the same order as the keys above.
            m_Controls.Add(txtShohin_nm)
            m_Controls.Add(txtShohin_jyuryo_amn)
            m_Controls.Add(chkTeikeigaiKikakugai_Flg)
            m_Controls.Add(cmbAtsusa_kbn)
            ' The combo items are filled here, before SetValue or SetInitData tries to select one
            ' of them by SelectedValue.
            cmbAtsusa_kbn.SetItems(True)

            m_Controls.Add(txtOrder_ymd)

            ' shohin_cd, shohin_nm and the note fields are not set here, so they stay Nothing
            ' until a clear or a fill runs.
            shohin_suryo = "0"    '商品数量
            shohin_jyuryo = "0"    '商品重量
            shohin_tanka = "0"    '商品単価
            tax_rate_kbn = ""     '軽減税率対象フラグ
            shohin_kingaku = "0"    '商品金額

        End If


    End Sub

    ''' <summary>
    ''' Unlike ClearValue, this also empties the name box, but it leaves the weight box, the size
    ''' combo and the order date untouched.
    ''' </summary>
    Sub ClearView()
        shohin_cd = ""          '商品コード
        shohin_nm = ""          '商品名称（カナ）
        shohin_suryo = "0"      '商品数量
        shohin_jyuryo = "0"     '商品重量
        shohin_tanka = "0"      '商品単価
        tax_rate_kbn = ""       '軽減税率対象フラグ
        shohin_kingaku = "0"    '商品金額
        txtShohin_nm.Text = ""
        '▼▼2020/01/16 ADD START 商品別　ロジック見直し
        shohin_biko01 = ""          '商品備考01
        shohin_biko02 = ""          '商品備考02
        shohin_biko03 = ""          '商品備考03
        shohin_biko04 = ""          '商品備考04
        shohin_biko05 = ""          '商品備考05
        shohin_biko06 = ""          '商品備考06
        shohin_biko07 = ""          '商品備考07
        shohin_biko08 = ""          '商品備考08
        shohin_biko09 = ""          '商品備考09
        shohin_biko10 = ""          '商品備考10
        '△△2020/01/16 ADD END 商品別　ロジック見直し
    End Sub

    ''' <summary>
    ''' Resets the same fields as ClearView but changes no control.
    ''' </summary>
    Sub ClearValue()
        shohin_cd = ""          '商品コード
        shohin_nm = ""          '商品名称（カナ）
        shohin_suryo = "0"      '商品数量
        shohin_jyuryo = "0"     '商品重量
        shohin_tanka = "0"      '商品単価
        tax_rate_kbn = ""       '軽減税率対象フラグ
        shohin_kingaku = "0"    '商品金額
        '▼▼2020/01/16 ADD START 商品別　ロジック見直し
        shohin_biko01 = ""      '商品備考01
        shohin_biko02 = ""      '商品備考02
        shohin_biko03 = ""      '商品備考03
        shohin_biko04 = ""      '商品備考04
        shohin_biko05 = ""      '商品備考05
        shohin_biko06 = ""      '商品備考06
        shohin_biko07 = ""      '商品備考07
        shohin_biko08 = ""      '商品備考08
        shohin_biko09 = ""      '商品備考09
        shohin_biko10 = ""      '商品備考10
        '△△2020/01/16 ADD END 商品別　ロジック見直し
    End Sub

    ''' <summary>
    ''' Copies the master row into the fields. The amount is the product of the decimal values of
    ''' unit price and quantity: if they yield 120 and 3, shohin_kingaku becomes "360".
    ''' </summary>
    Sub SetValue(ByVal Row As Entity.T070PdtMst.ProductRow)
        'データを退避
        shohin_cd = Row.shohin_cd         '商品コード
        shohin_nm = Row.shohin_nm         '商品名称（カナ）
        shohin_suryo = Row.shohin_suryo      '商品数量
        shohin_jyuryo = Row.shohin_jyuryo     '商品重量
        shohin_tanka = Row.shohin_tanka      '商品単価
        ' The tax flag is trimmed, so padding from the row does not reach later comparisons.
        tax_rate_kbn = DBHelper.GetString(Row.tax_rate_kbn).Trim()   '軽減税率対象フラグ
        shohin_kingaku = (DBHelper.GetDecimal(shohin_tanka) * DBHelper.GetDecimal(shohin_suryo)).ToString()  '商品金額
        '▼▼2020/01/16 ADD START 商品別　ロジック見直し
        shohin_biko01 = Row.shohin_biko01     '商品備考01
        shohin_biko02 = Row.shohin_biko02     '商品備考02 
        shohin_biko03 = Row.shohin_biko03     '商品備考03 
        shohin_biko04 = Row.shohin_biko04     '商品備考04 
        shohin_biko05 = Row.shohin_biko05     '商品備考05 
        shohin_biko06 = Row.shohin_biko06     '商品備考06 
        shohin_biko07 = Row.shohin_biko07     '商品備考07 
        shohin_biko08 = Row.shohin_biko08     '商品備考08 
        shohin_biko09 = Row.shohin_biko09     '商品備考09 
        shohin_biko10 = Row.shohin_biko10     '商品備考10 
        '△△2020/01/16 ADD END 商品別　ロジック見直し

        txtShohin_nm.Text = shohin_nm
        ' The weight box is filled from the row, not from the shohin_jyuryo field set above.
        txtShohin_jyuryo_amn.Text = DBHelper.GetString(Row.shohin_jyuryo)
        ' The size combo selects the item whose value equals the trimmed size_kbn.
        cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(Row.size_kbn).Trim

    End Sub


    ''' <summary>
    ''' Enables or disables only the product name text box, its label and its button; the weight
    ''' box, size combo and date controls keep their state.
    ''' </summary>
    Sub SetView(ByVal argEnabled As Boolean)

        txtShohin_nm.Enabled = argEnabled
        lblShohin_nm.Enabled = argEnabled
        btnShohin_nm.Enabled = argEnabled

    End Sub

    ''' <summary>
    ''' 初期値を設定
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <remarks></remarks>
    Public Sub SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)

        'データがある場合
        If argData.Detail IsNot Nothing AndAlso
           argData.Detail.Count > 0 Then

            'データがある場合は最初の一件のみ取得
            For Each workLine As Entity.T070DpcPlnTrxBDw In argData.Detail

                ' Only the first detail line is read, because of the Exit For below. If the detail
                ' list is Nothing or empty, the whole method changes nothing, including size and
                ' order date. Each detail member that is Nothing leaves the matching field at its
                ' previous value, so values from an earlier fill survive unless ClearValue or
                ' ClearView ran first.
                With workLine
                    If .m_Detail.shohin_cd IsNot Nothing Then
                        shohin_cd = .m_Detail.shohin_cd               '商品コード

                    End If
                    If .m_Detail.shohin_nm IsNot Nothing Then
                        shohin_nm = .m_Detail.shohin_nm               '商品名称（カナ）
                    End If

                    If .m_Detail.shohin_suryo IsNot Nothing Then
                        shohin_suryo = .m_Detail.shohin_suryo         '商品数量
                    End If
                    If .m_Detail.shohin_jyuryo IsNot Nothing Then
                        shohin_jyuryo = .m_Detail.shohin_jyuryo        '商品重量
                    End If
                    If .m_Detail.shohin_tanka IsNot Nothing Then
                        shohin_tanka = .m_Detail.shohin_tanka         '商品単価
                    End If
                    If .m_Detail.tax_rate_kbn IsNot Nothing Then
                        tax_rate_kbn = .m_Detail.tax_rate_kbn         '軽減税率対象フラグ
                    End If
                    '▼▼2020/01/16 ADD START 商品別　ロジック見直し
                    If .m_Detail.shohin_biko01 IsNot Nothing Then
                        shohin_biko01 = .m_Detail.shohin_biko01       '商品備考01
                    End If
                    If .m_Detail.shohin_biko02 IsNot Nothing Then
                        shohin_biko02 = .m_Detail.shohin_biko02       '商品備考02
                    End If
                    If .m_Detail.shohin_biko03 IsNot Nothing Then
                        shohin_biko03 = .m_Detail.shohin_biko03       '商品備考03
                    End If
                    If .m_Detail.shohin_biko04 IsNot Nothing Then
                        shohin_biko04 = .m_Detail.shohin_biko04       '商品備考04
                    End If
                    If .m_Detail.shohin_biko05 IsNot Nothing Then
                        shohin_biko05 = .m_Detail.shohin_biko05       '商品備考05
                    End If
                    If .m_Detail.shohin_biko06 IsNot Nothing Then
                        shohin_biko06 = .m_Detail.shohin_biko06       '商品備考06
                    End If
                    If .m_Detail.shohin_biko07 IsNot Nothing Then
                        shohin_biko07 = .m_Detail.shohin_biko07       '商品備考07
                    End If
                    If .m_Detail.shohin_biko08 IsNot Nothing Then
                        shohin_biko08 = .m_Detail.shohin_biko08       '商品備考08
                    End If
                    If .m_Detail.shohin_biko09 IsNot Nothing Then
                        shohin_biko09 = .m_Detail.shohin_biko09       '商品備考09
                    End If
                    If .m_Detail.shohin_biko10 IsNot Nothing Then
                        shohin_biko10 = .m_Detail.shohin_biko10       '商品備考10
                    End If
                    '△△2020/01/16 ADD END 商品別　ロジック見直し
                End With

                'データがある場合は最初の一件のみ取得
                Exit For

            Next

            ' The amount is recomputed after the loop from whatever unit price and quantity the
            ' fields now hold, whether they were copied from the detail or kept from before.
            shohin_kingaku = (DBHelper.GetDecimal(shohin_tanka) * DBHelper.GetDecimal(shohin_suryo)).ToString()  '商品金額

            txtShohin_nm.Text = shohin_nm
            ' Here the weight box takes the field value, which may be a kept earlier value if the
            ' detail's weight was Nothing.
            txtShohin_jyuryo_amn.Text = shohin_jyuryo

            '大サイズの場合
            If argData.Head.size_kbn IsNot Nothing Then
                ' A blank or all-space size_kbn selects "0", a non-blank one selects its trimmed
                ' text, and a Nothing size_kbn leaves the combo selection unchanged.
                If argData.Head.size_kbn.Trim() = "" Then
                    cmbAtsusa_kbn.SelectedValue = "0"
                Else
                    cmbAtsusa_kbn.SelectedValue = DBHelper.GetString(argData.Head.size_kbn).Trim
                End If
            End If


            '注文日の設定
            If argData.Head.field_yobi07 IsNot Nothing Then

                ' The order date is set only when field_yobi07 is not Nothing; otherwise the box
                ' keeps its earlier text.
                txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07.ToString())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the date picker modally. Only an OK result writes the selected date into the order
    ''' date box, and cancelling leaves the box unchanged.
    ''' </summary>
    Private Sub btnOrder_ymd_Click(sender As Object, e As EventArgs) Handles btnOrder_ymd.Click

        Dim form = New SubDateForm
        '子画面をモーダルで開く
        If (form.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            txtOrder_ymd.Value = form.SelectDate
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here on
        ' both the OK and the cancel path.
        form.Dispose()

    End Sub


End Class
