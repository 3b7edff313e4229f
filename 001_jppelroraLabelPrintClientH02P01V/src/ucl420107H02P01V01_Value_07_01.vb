' A user control that holds one product's values in public string fields and shows a few of them:
' name, weight, thickness class and order date. On load it builds m_hsControl, which maps data
' field names to lists of input controls, registers the same controls in m_Controls, and seeds the
' numeric fields with "0". SetValue fills the fields from a product master row, and SetInitData
' fills them from saved data, taking the first detail row plus header values. ClearView and
' ClearValue reset the fields. Both fill paths recompute the amount as unit price times quantity.
Imports Byd.Connection.DBHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Public Class ucl420107H02P01V01_Value_07_01

#Region "宣言部"

    ''' <summary><settype>System.String</settype><br/>
    ''' 商品コード</summary>
    Public shohin_cd As String

    ''' <summary><settype>System.String</settype><br/>
    ''' 商品名</summary>
    Public shohin_nm As String

    ''' <summary><settype>System.Decimal</settype><br/>
    ''' 商品数量</summary>
    Public shohin_suryo As String

    ''' <summary><settype>System.Decimal</settype><br/>
    ''' 商品重量</summary>
    Public shohin_jyuryo As String

    ''' <summary><settype>System.Decimal</settype><br/>
    ''' 単価</summary>
    Public shohin_tanka As String

    ''' <summary><settype>System.String</settype><br/>
    ''' 税率区分</summary>
    Public tax_rate_kbn As String

    ''' <summary><settype>System.Decimal</settype><br/>
    ''' 金額</summary>
    Public shohin_kingaku As String

    ''' <summary>商品備考 1</summary>
    Public shohin_biko01 As String

    ''' <summary>商品備考 2</summary>
    Public shohin_biko02 As String

    ''' <summary>商品備考 3</summary>
    Public shohin_biko03 As String

    ''' <summary>商品備考 4</summary>
    Public shohin_biko04 As String

    ''' <summary>商品備考 5</summary>
    Public shohin_biko05 As String

    ''' <summary>商品備考 6</summary>
    Public shohin_biko06 As String

    ''' <summary>商品備考 7</summary>
    Public shohin_biko07 As String

    ''' <summary>商品備考 8</summary>
    Public shohin_biko08 As String

    ''' <summary>商品備考 9</summary>
    Public shohin_biko09 As String

    ''' <summary>商品備考 10</summary>
    Public shohin_biko10 As String

#End Region

#Region "コンストラクタ"

    '-----------------------------------------------------------
    ' コンストラクタ
    '-----------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#End Region

#Region "デフォルトメソッド"

    '-----------------------------------------------------------
    ' ロード時の処理
    '-----------------------------------------------------------
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The designer also runs Load while it hosts the control, so setup is skipped there.
        ' Otherwise the designer would build the control table and assign field defaults.
        If Not (Me.DesignMode) Then

            ' Keys are data field names and values are lists of controls, so one field could drive
            ' several inputs. Note that field_yobi03 maps to the checkbox and field_yobi07 maps to
            ' the order date box.
            Me.m_hsControl = New Hashtable

            Dim al As List(Of System.Windows.Forms.Control)

            al = New List(Of System.Windows.Forms.Control)

            m_hsControl("shohin_nm") = New List(Of System.Windows.Forms.Control) From {Me.txtShohin_nm}
            m_hsControl("jyuchu_no") = New List(Of System.Windows.Forms.Control) From {Me.txtJyuchu_no}
            m_hsControl("shohin_jyuryo_amn") = New List(Of System.Windows.Forms.Control) From {Me.txtShohin_jyuryo_amn}
            m_hsControl("field_yobi03") = New List(Of System.Windows.Forms.Control) From {Me.chkTeikeigaiKikakugai_Flg}
            m_hsControl("size_kbn") = New List(Of System.Windows.Forms.Control) From {Me.cmbAtsusa_kbn}
            m_hsControl("field_yobi07") = New List(Of System.Windows.Forms.Control) From {Me.txtOrder_ymd}

            ' Every control mapped above is also added to m_Controls in the same order, so adding
            ' a new input means adding it in both places.
            Me.m_Controls.Add(Me.txtShohin_nm)
            Me.m_Controls.Add(Me.txtJyuchu_no)
            Me.m_Controls.Add(Me.txtShohin_jyuryo_amn)
            Me.m_Controls.Add(Me.chkTeikeigaiKikakugai_Flg)
            Me.m_Controls.Add(Me.cmbAtsusa_kbn)
            ' SetItems runs during Load. Any SelectedValue assignment in SetValue or SetInitData
            ' made after Load therefore finds the combo already set up.
            cmbAtsusa_kbn.SetItems(True)
            Me.m_Controls.Add(Me.txtOrder_ymd)

            '数値属性はデフォルト値を0として設定
            shohin_suryo = "0"
            ' Only the numeric fields and the tax class get defaults here. shohin_cd, shohin_nm
            ' and the remark fields stay Nothing until ClearView, ClearValue, SetValue or
            ' SetInitData assigns them.
            shohin_jyuryo = "0"
            shohin_tanka = "0"
            tax_rate_kbn = ""
            shohin_kingaku = "0"

        End If

    End Sub

#End Region

#Region "ユーザーパブリックメソッド"

    ''' <summary>
    ''' 画面の内容を初期化します
    ''' </summary>
    Public Sub ClearView()

        ' メンバ変数
        shohin_cd = ""
        ' Among the displayed controls, only txtShohin_nm is cleared below. The weight box,
        ' thickness combo and order date keep whatever they showed.
        shohin_nm = ""
        shohin_suryo = "0"
        shohin_jyuryo = "0"
        shohin_tanka = "0"
        tax_rate_kbn = ""
        shohin_kingaku = "0"

        ' 表示項目クリア
        Me.txtShohin_nm.Text = ""

        shohin_biko01 = "" ' 商品備考 1
        shohin_biko02 = "" ' 商品備考 2
        shohin_biko03 = "" ' 商品備考 3
        shohin_biko04 = "" ' 商品備考 4
        shohin_biko05 = "" ' 商品備考 5
        shohin_biko06 = "" ' 商品備考 6
        shohin_biko07 = "" ' 商品備考 7
        shohin_biko08 = "" ' 商品備考 8
        shohin_biko09 = "" ' 商品備考 9
        shohin_biko10 = "" ' 商品備考 10

    End Sub

    ''' <summary>
    ''' 項目をクリアします。
    ''' </summary>
    Public Sub ClearValue()

        ' メンバ変数
        shohin_cd = ""
        ' Same field reset as ClearView, but no control text is touched, so the screen still shows
        ' the previous product.
        shohin_nm = ""
        shohin_suryo = "0"
        shohin_jyuryo = "0"
        shohin_tanka = "0"
        tax_rate_kbn = ""
        shohin_kingaku = "0"

        shohin_biko01 = "" ' 商品備考 1
        shohin_biko02 = "" ' 商品備考 2
        shohin_biko03 = "" ' 商品備考 3
        shohin_biko04 = "" ' 商品備考 4
        shohin_biko05 = "" ' 商品備考 5
        shohin_biko06 = "" ' 商品備考 6
        shohin_biko07 = "" ' 商品備考 7
        shohin_biko08 = "" ' 商品備考 8
        shohin_biko09 = "" ' 商品備考 9
        shohin_biko10 = "" ' 商品備考 10

    End Sub

    ''' <summary>
    ''' 汎用項目を設定します
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal Row As T070PdtMst.ProductRow)

        ' メンバ変数
        shohin_cd = Row.shohin_cd
        shohin_nm = Row.shohin_nm
        shohin_suryo = Row.shohin_suryo ' 商品数量
        shohin_jyuryo = Row.shohin_jyuryo ' 商品重量
        shohin_tanka = Row.shohin_tanka ' 単価
        ' Trimmed so that padding in the row's tax class does not reach the field.
        tax_rate_kbn = GetString(Row.tax_rate_kbn).Trim()
        ' The amount is derived here, never read from the row. For example, a unit price of "120"
        ' and a quantity of "3" give "360".
        shohin_kingaku = (GetDecimal(shohin_tanka) * GetDecimal(shohin_suryo)).ToString() ' 金額

        ' 表示項目
        Me.txtShohin_nm.Text = Me.shohin_nm ' 品名

        ' The weight box is filled straight from the row's weight, not from the shohin_jyuryo
        ' field set above.
        Me.txtShohin_jyuryo_amn.Text = GetString(Row.shohin_jyuryo) '（商品）重量		

        ' The combo is selected by the trimmed size class value from the product row.
        Me.cmbAtsusa_kbn.SelectedValue = GetString(Row.size_kbn).Trim() ' モノ厚さ区分	

        shohin_biko01 = Row.shohin_biko01 ' 商品備考 1
        shohin_biko02 = Row.shohin_biko02 ' 商品備考 2
        shohin_biko03 = Row.shohin_biko03 ' 商品備考 3
        shohin_biko04 = Row.shohin_biko04 ' 商品備考 4
        shohin_biko05 = Row.shohin_biko05 ' 商品備考 5
        shohin_biko06 = Row.shohin_biko06 ' 商品備考 6
        shohin_biko07 = Row.shohin_biko07 ' 商品備考 7
        shohin_biko08 = Row.shohin_biko08 ' 商品備考 8
        shohin_biko09 = Row.shohin_biko09 ' 商品備考 9
        shohin_biko10 = Row.shohin_biko10 ' 商品備考 10

    End Sub

    ''' <summary>
    ''' Loads saved data into the fields and controls. A detail value that is Nothing leaves the
    ''' field unchanged, so a value from an earlier SetValue or load can survive into this one.
    ''' </summary>
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)

        ' When Detail is Nothing or empty, nothing at all changes, including the header-driven
        ' combo and order date.
        If Not (argData.Detail Is Nothing) AndAlso argData.Detail.Count > 0 Then

            For Each tBData As T070DpcPlnTrxBDw In argData.Detail
                With tBData
                    ' Each field is copied only when the detail holds a value. An empty string is
                    ' still copied; only Nothing is skipped.
                    If Not (.m_Detail.shohin_cd Is Nothing) Then
                        shohin_cd = .m_Detail.shohin_cd
                    End If
                    If Not (.m_Detail.shohin_nm Is Nothing) Then
                        shohin_nm = .m_Detail.shohin_nm
                    End If
                    If Not (.m_Detail.shohin_suryo Is Nothing) Then
                        shohin_suryo = .m_Detail.shohin_suryo
                    End If
                    If Not (.m_Detail.shohin_jyuryo Is Nothing) Then
                        shohin_jyuryo = .m_Detail.shohin_jyuryo
                    End If
                    If Not (.m_Detail.shohin_tanka Is Nothing) Then
                        shohin_tanka = .m_Detail.shohin_tanka
                    End If
                    If Not (.m_Detail.tax_rate_kbn Is Nothing) Then
                        tax_rate_kbn = .m_Detail.tax_rate_kbn
                    End If
                    If Not (.m_Detail.shohin_biko01 Is Nothing) Then
                        shohin_biko01 = .m_Detail.shohin_biko01
                    End If
                    If Not (.m_Detail.shohin_biko02 Is Nothing) Then
                        shohin_biko02 = .m_Detail.shohin_biko02
                    End If
                    If Not (.m_Detail.shohin_biko03 Is Nothing) Then
                        shohin_biko03 = .m_Detail.shohin_biko03
                    End If
                    If Not (.m_Detail.shohin_biko04 Is Nothing) Then
                        shohin_biko04 = .m_Detail.shohin_biko04
                    End If
                    If Not (.m_Detail.shohin_biko05 Is Nothing) Then
                        shohin_biko05 = .m_Detail.shohin_biko05
                    End If
                    If Not (.m_Detail.shohin_biko06 Is Nothing) Then
                        shohin_biko06 = .m_Detail.shohin_biko06
                    End If
                    If Not (.m_Detail.shohin_biko07 Is Nothing) Then
                        shohin_biko07 = .m_Detail.shohin_biko07
                    End If
                    If Not (.m_Detail.shohin_biko08 Is Nothing) Then
                        shohin_biko08 = .m_Detail.shohin_biko08
                    End If
                    If Not (.m_Detail.shohin_biko09 Is Nothing) Then
                        shohin_biko09 = .m_Detail.shohin_biko09
                    End If
                    If Not (.m_Detail.shohin_biko10 Is Nothing) Then
                        shohin_biko10 = .m_Detail.shohin_biko10
                    End If
                    ' Only the first detail row is read. Any later rows in Detail are ignored.
                    Exit For
                End With
            Next tBData

            ' Recomputed from the merged unit price and quantity. These may mix detail values with
            ' earlier ones when some detail values were Nothing.
            shohin_kingaku = (GetDecimal(shohin_tanka) * GetDecimal(shohin_suryo)).ToString()

            Me.txtShohin_nm.Text = Me.shohin_nm

            ' Unlike SetValue, the weight box shows the field, so a skipped detail weight shows
            ' the previous or default weight.
            Me.txtShohin_jyuryo_amn.Text = shohin_jyuryo

            If Not (argData.Head.size_kbn Is Nothing) Then
                ' A blank size class selects "0". A size class of Nothing leaves the combo's
                ' current selection as it was.
                If argData.Head.size_kbn.Trim() = "" Then
                    Me.cmbAtsusa_kbn.SelectedValue = "0"
                Else
                    Me.cmbAtsusa_kbn.SelectedValue = GetString(argData.Head.size_kbn).Trim()
                End If

            End If

            ' The header's field_yobi07 goes into the order date box as text, converted with
            ' ToString.
            If Not (argData.Head.field_yobi07 Is Nothing) Then
                Me.txtOrder_ymd.Text = _
                        GetString(argData.Head.field_yobi07.ToString())
            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens a date picker. Only an OK result copies the chosen date into txtOrder_ymd, and
    ''' cancelling keeps the current date. The Using block disposes the form either way.
    ''' </summary>
    Private Sub btnOrder_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrder_ymd.Click

        Using frm As New SubDateForm
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtOrder_ymd.Value = frm.SelectDate
            End If
        End Using

    End Sub
End Class
