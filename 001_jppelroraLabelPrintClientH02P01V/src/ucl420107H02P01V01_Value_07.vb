' Holds the product and shipping options for one label as a collapsible panel. Product fields are
' kept as public strings, and only the name is shown, in txtShohin_nm. The panel also binds five
' handling checkboxes, a three-way cold-storage radio group, a size combo and an order-date box.
' On load it fills the size combo for code "01" and registers its controls in the m_hsControl
' field map and the m_Controls list. Values come either from a product master row through SetValue
' or from a saved record through SetInitData, and both recompute the amount as unit price times
' quantity.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Byd.Connection

Partial Public Class ucl420107H02P01V01_Value_07
    Inherits CollapseGroupBox

#Region "プロパティ"
    ' 商品情報
    Public shohin_cd As String
    ''' <summary>
    ''' shohin_nm is the only product field mirrored on screen, through txtShohin_nm.
    ''' </summary>
    Public shohin_nm As String
    ''' <summary>
    ''' Quantity, weight, price and amount are strings; they reset to "0" so the amount calculation
    ''' has a numeric input even before data is loaded.
    ''' </summary>
    Public shohin_suryo As String
    Public shohin_jyuryo As String
    Public shohin_tanka As String
    ''' <summary>
    ''' Defaults to empty rather than "0"; SetValue trims it, but SetInitData stores it as received.
    ''' </summary>
    Public tax_rate_kbn As String
    Public shohin_kingaku As String
    ''' <summary>
    ''' Ten free remark fields are copied verbatim and have no control on this panel.
    ''' </summary>
    Public shohin_biko01 As String
    Public shohin_biko02 As String
    Public shohin_biko03 As String
    Public shohin_biko04 As String
    Public shohin_biko05 As String
    Public shohin_biko06 As String
    Public shohin_biko07 As String
    Public shohin_biko08 As String
    Public shohin_biko09 As String
    Public shohin_biko10 As String
#End Region

#Region "画面初期処理"
    '------------------------------------------------------------
    ' Method  : 画面ロード処理
    '------------------------------------------------------------
    Private Sub goirai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Returning here keeps the size lookup and control mapping from running inside the
        ' designer.
        If Me.DesignMode = True Then
            Exit Sub
        End If

        ' Fills the combo before anything is selected, so setSize finds no previous value and
        ' shows no error.
        Me.setSize("01")
        ' コントロールとフィールドのマッピングを初期化
        Me.m_hsControl = New Hashtable
        ' The five handling checkboxes are collected into one list stored under the single key
        ' "waremono_Kbn".
        Dim lst As New List(Of Control)
        m_hsControl("shohin_nm") = New List(Of Control) From {txtShohin_nm}
        m_hsControl("jyuchu_no") = New List(Of Control) From {txtJyuchu_no}
        lst.Add(chkWaremono_Kbn)
        lst.Add(chkNamamono_Kbn)
        lst.Add(chkSakasama_Ng_Kbn)
        lst.Add(chkShitadumi_Ng_Kbn)
        lst.Add(chkBinrui_Kbn)
        m_hsControl("waremono_Kbn") = lst
        ' The radio buttons and their panel share the key "horei_sbt".
        m_hsControl("horei_sbt") = New List(Of Control) From {rdoHorei_sbt0, rdoHorei_sbt1, rdoHorei_sbt2, PnlHorei_sbt}
        m_hsControl("size_kbn") = New List(Of Control) From {cmbSize_kbn}
        ' The order-date box is mapped to field_yobi07, the same field SetInitData reads the date
        ' from.
        m_hsControl("field_yobi07") = New List(Of Control) From {txtOrder_ymd}
        ' コントロールやコントロール内のコントロールにフォーカスが変更されたことを知らせるため
        m_Controls.Add(txtShohin_nm)
        ' Each focusable control is registered one by one; PnlHorei_sbt is in the map but not in
        ' this list.
        m_Controls.Add(txtJyuchu_no)
        m_Controls.Add(chkWaremono_Kbn)
        m_Controls.Add(chkNamamono_Kbn)
        m_Controls.Add(chkBinrui_Kbn)
        m_Controls.Add(chkSakasama_Ng_Kbn)
        m_Controls.Add(chkShitadumi_Ng_Kbn)
        m_Controls.Add(cmbSize_kbn)
        m_Controls.Add(rdoHorei_sbt0)
        m_Controls.Add(rdoHorei_sbt1)
        m_Controls.Add(rdoHorei_sbt2)
        m_Controls.Add(txtOrder_ymd)

        ' The zero defaults make an untouched panel compute an amount of 0.
        shohin_suryo = "0"
        shohin_jyuryo = "0"
        shohin_tanka = "0"
        tax_rate_kbn = ""
        shohin_kingaku = "0"
    End Sub
#End Region

#Region "画面クリア処理"
    ''' <summary>
    ''' 画面クリア処理（商品情報）
    ''' </summary>
    Public Sub ClearView()
        ' Same resets as ClearValue, but it also empties the name text box.
        shohin_cd = ""
        shohin_nm = ""
        shohin_suryo = "0"
        shohin_jyuryo = "0"
        shohin_tanka = "0"
        tax_rate_kbn = ""
        shohin_kingaku = "0"
        txtShohin_nm.Text = ""
        shohin_biko01 = ""
        shohin_biko02 = ""
        shohin_biko03 = ""
        shohin_biko04 = ""
        shohin_biko05 = ""
        shohin_biko06 = ""
        shohin_biko07 = ""
        shohin_biko08 = ""
        shohin_biko09 = ""
        shohin_biko10 = ""
    End Sub
#End Region

#Region "値クリア処理"
    ''' <summary>
    ''' 値クリア処理（商品情報）
    ''' </summary>
    Public Sub ClearValue()
        ' Leaves txtShohin_nm as it is, so the old name stays on screen while the fields are
        ' blank.
        shohin_cd = ""
        shohin_nm = ""
        shohin_suryo = "0"
        shohin_jyuryo = "0"
        shohin_tanka = "0"
        tax_rate_kbn = ""
        shohin_kingaku = "0"
        shohin_biko01 = ""
        shohin_biko02 = ""
        shohin_biko03 = ""
        shohin_biko04 = ""
        shohin_biko05 = ""
        shohin_biko06 = ""
        shohin_biko07 = ""
        shohin_biko08 = ""
        shohin_biko09 = ""
        shohin_biko10 = ""
    End Sub
#End Region

#Region "データ設定処理"
    '------------------------------------------------------------
    ' Method  : 明細情報設定
    '------------------------------------------------------------
    Public Sub SetValue(ByVal Row As Entity.T070PdtMst.ProductRow)
        ' Row values are assigned directly; only tax_rate_kbn goes through DBHelper.GetString and
        ' Trim.
        shohin_cd = Row.shohin_cd
        shohin_nm = Row.shohin_nm
        shohin_suryo = Row.shohin_suryo
        shohin_jyuryo = Row.shohin_jyuryo
        shohin_tanka = Row.shohin_tanka
        tax_rate_kbn = DBHelper.GetString(Row.tax_rate_kbn).Trim
        ' Amount is price times quantity after decimal conversion, e.g. tanka "120" and suryo "3"
        ' give "360".
        shohin_kingaku = (DBHelper.GetDecimal(shohin_tanka) * DBHelper.GetDecimal(shohin_suryo)).ToString
        txtShohin_nm.Text = shohin_nm
        shohin_biko01 = Row.shohin_biko01
        shohin_biko02 = Row.shohin_biko02
        shohin_biko03 = Row.shohin_biko03
        shohin_biko04 = Row.shohin_biko04
        shohin_biko05 = Row.shohin_biko05
        shohin_biko06 = Row.shohin_biko06
        shohin_biko07 = Row.shohin_biko07
        shohin_biko08 = Row.shohin_biko08
        shohin_biko09 = Row.shohin_biko09
        shohin_biko10 = Row.shohin_biko10
    End Sub

    '------------------------------------------------------------
    ' Method  : コンボボックスデータ
    '------------------------------------------------------------
    Public Sub setSize(ByVal sizeKbn As String)
        ' The current selection is saved so it can be selected again after the combo is rebound.
        Dim before As String = String.Empty
        If Not cmbSize_kbn.SelectedValue Is Nothing Then
            before = cmbSize_kbn.SelectedValue.ToString
        End If
        ' These member names must match the column names used in both branches below.
        cmbSize_kbn.ValueMember = "VALUE"
        cmbSize_kbn.DisplayMember = "TEXT"
        Dim dt As DataTable = New DataTable
        ' "**" builds a one-row table with value "060" and empty text instead of querying
        ' T050YpkSiz.
        If sizeKbn.Equals("**") Then
            dt.Columns.Add("VALUE", GetType(String))
            dt.Columns.Add("TEXT", GetType(String))

            Dim dnew As DataRow
            dnew = dt.NewRow()
            dnew("VALUE") = "060"
            dnew("TEXT") = String.Empty
            dt.Rows.Add(dnew)
        Else
            ' Any other code loads that code's size rows, then a blank row is inserted at index 0
            ' so the combo can show no size.
            dt = T050YpkSiz.FindByPrimaryKey(sizeKbn)
            Dim dnew As DataRow
            dnew = dt.NewRow()
            dnew("VALUE") = String.Empty
            dnew("TEXT") = String.Empty
            dt.Rows.InsertAt(dnew, 0)
        End If

        cmbSize_kbn.DataSource = dt
        Dim same As Boolean = False
        ' Every item is checked and the loop does not stop at a match, so with duplicate values
        ' the last match wins.
        For i As Integer = 0 To cmbSize_kbn.Items.Count - 1
            ' Items bound to a DataTable are row views, so the column is read by name; both sides
            ' are trimmed before comparing.
            If cmbSize_kbn.Items(i)("VALUE").ToString.Trim = before.Trim Then
                cmbSize_kbn.SelectedIndex = i
                same = True
            End If
        Next

        ' The error shows only when a non-blank earlier value is missing from the new list, e.g.
        ' "080" after switching to a list without it; an empty earlier value matches the blank row
        ' silently.
        If (Not same) And (before.Trim <> String.Empty) Then
            MessageBox.Show("このサイズがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub


    '------------------------------------------------------------
    ' Method  : 初期データ一括設定
    '------------------------------------------------------------
    Public Sub SetInitData(ByVal argData As T070DpcPlnTrxHer.T070DpcPlnTrxData)
        ' 商品
        If Not argData.Detail Is Nothing AndAlso argData.Detail.Count > 0 Then
            ' Only the first detail row is used, because of the Exit For after the field copy.
            For Each A As Entity.T070DpcPlnTrxBDw In argData.Detail
                With A.m_Detail
                    ' A Nothing field keeps the value already held, so earlier data survives; an
                    ' empty string does overwrite it.
                    If Not .shohin_cd Is Nothing Then
                        shohin_cd = .shohin_cd
                    End If
                    If Not .shohin_nm Is Nothing Then
                        shohin_nm = .shohin_nm
                    End If
                    If Not .shohin_suryo Is Nothing Then
                        shohin_suryo = .shohin_suryo
                    End If
                    If Not .shohin_jyuryo Is Nothing Then
                        shohin_jyuryo = .shohin_jyuryo
                    End If
                    If Not .tax_rate_kbn Is Nothing Then
                        tax_rate_kbn = .tax_rate_kbn
                    End If
                    If Not .shohin_tanka Is Nothing Then
                        shohin_tanka = .shohin_tanka
                    End If
                    If Not .shohin_biko01 Is Nothing Then
                        shohin_biko01 = .shohin_biko01
                    End If
                    If Not .shohin_biko02 Is Nothing Then
                        shohin_biko02 = .shohin_biko02
                    End If
                    If Not .shohin_biko03 Is Nothing Then
                        shohin_biko03 = .shohin_biko03
                    End If
                    If Not .shohin_biko04 Is Nothing Then
                        shohin_biko04 = .shohin_biko04
                    End If
                    If Not .shohin_biko05 Is Nothing Then
                        shohin_biko05 = .shohin_biko05
                    End If
                    If Not .shohin_biko06 Is Nothing Then
                        shohin_biko06 = .shohin_biko06
                    End If
                    If Not .shohin_biko07 Is Nothing Then
                        shohin_biko07 = .shohin_biko07
                    End If
                    If Not .shohin_biko08 Is Nothing Then
                        shohin_biko08 = .shohin_biko08
                    End If
                    If Not .shohin_biko09 Is Nothing Then
                        shohin_biko09 = .shohin_biko09
                    End If
                    If Not .shohin_biko10 Is Nothing Then
                        shohin_biko10 = .shohin_biko10
                    End If
                    ' Leaves after the first detail row, so any later rows are ignored.
                    Exit For
                End With
            Next
            ' Amount is recomputed from the merged price and quantity, and only when details
            ' exist.
            shohin_kingaku = (DBHelper.GetDecimal(shohin_tanka) * DBHelper.GetDecimal(shohin_suryo)).ToString
            txtShohin_nm.Text = shohin_nm
        End If
        ' サイズ区分
        If Not argData.Head.size_kbn Is Nothing Then
            ' A blank size code selects value "0", not the "" value of the blank row that setSize
            ' adds.
            If argData.Head.size_kbn.Trim = "" Then
                cmbSize_kbn.SelectedValue = "0"
            Else
                cmbSize_kbn.SelectedValue = argData.Head.size_kbn
            End If
        End If
        ' 保冷
        If Not argData.Head.horei_sbt Is Nothing Then
            ' Resetting to option 0 first means an unknown code, or "2" without the frozen flag,
            ' ends on option 0.
            rdoHorei_sbt0.Checked = True
            If argData.Head.horei_sbt = "0" Then
                rdoHorei_sbt0.Checked = True
            ElseIf argData.Head.horei_sbt = "1" Then
                rdoHorei_sbt1.Checked = True
            ElseIf argData.Head.horei_sbt = "2" Then
                '凍結フラグは、差出人ID・PC-IDから取得した情報を用いる。
                If Not argData.Head.saki_com_member_id Is Nothing Then
                    ' For a blank member ID the frozen flag comes from the logged-in member's
                    ' dictionary; otherwise it is looked up by member ID and PC ID.
                    If argData.Head.saki_com_member_id.Trim = "" Then
                        If SystemContext.MemberDic.FrzUtlPbyFlg = "1" Then
                            rdoHorei_sbt2.Checked = True
                        End If
                    Else
                        If T070MemberDic.GetFrzUtlPbyFlg(argData.Head.saki_com_member_id, argData.Head.saki_com_pc_id) Then
                            rdoHorei_sbt2.Checked = True
                        End If
                    End If
                Else
                    ' A missing member ID is treated the same as a blank one.
                    If SystemContext.MemberDic.FrzUtlPbyFlg = "1" Then
                        rdoHorei_sbt2.Checked = True
                    End If
                End If
            End If
        End If
        ' お取扱いの注意（こわれもの)
        If Not argData.Head.waremono_kbn Is Nothing Then
            ' The same pattern holds for each handling checkbox: Nothing leaves it unchanged, "1"
            ' checks it, and any other value clears it.
            chkWaremono_Kbn.Checked = False
            If argData.Head.waremono_kbn = "1" Then
                chkWaremono_Kbn.Checked = True
            End If
        End If
        ' お取扱いの注意（なまもの)
        If Not argData.Head.namamono_kbn Is Nothing Then
            chkNamamono_Kbn.Checked = False
            If argData.Head.namamono_kbn = "1" Then
                chkNamamono_Kbn.Checked = True
            End If
        End If
        ' お取扱いの注意（ビン類)
        If Not argData.Head.binrui_kbn Is Nothing Then
            chkBinrui_Kbn.Checked = False
            If argData.Head.binrui_kbn = "1" Then
                chkBinrui_Kbn.Checked = True
            End If
        End If
        ' お取扱いの注意（逆さま厳禁)
        If Not argData.Head.sakasama_ng_kbn Is Nothing Then
            chkSakasama_Ng_Kbn.Checked = False
            If argData.Head.sakasama_ng_kbn = "1" Then
                chkSakasama_Ng_Kbn.Checked = True
            End If
        End If
        ' お取扱いの注意（下積み厳禁)
        If Not argData.Head.shitadumi_ng_kbn Is Nothing Then
            chkShitadumi_Ng_Kbn.Checked = False
            If argData.Head.shitadumi_ng_kbn = "1" Then
                chkShitadumi_Ng_Kbn.Checked = True
            End If
        End If
        '注文日
        If Not argData.Head.field_yobi07 Is Nothing Then
            ' The stored value is turned to text and passed through DBHelper.GetString before it
            ' is shown.
            Me.txtOrder_ymd.Text = DBHelper.GetString(argData.Head.field_yobi07.ToString)
        End If
    End Sub
#End Region
    ''-----------------------------------------'
    '注文日検索ボタン押下処理
    ''-----------------------------------------'
    Private Sub btnOrder_ymd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrder_ymd.Click
        'サブカレンダー呼び出し
        Using calendarForm As New SubDateForm
            ' The date is set only when the calendar returns OK; cancelling keeps the current
            ' date.
            If calendarForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtOrder_ymd.Value = calendarForm.SelectDate
            End If
        End Using
    End Sub
End Class
