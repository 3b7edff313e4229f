' Sets up a product-detail grid for an entry screen and keeps its rows consistent while the user
' edits them. SetInitData loads a header's detail rows into a DataTable bound to frgGrid. The
' event handlers then fill defaults in new rows, look up products through a sub dialog and delete
' checked rows. The "Sel" column is shared by the select-all checkbox, row adding and deletion.
' The tax-rate default comes from the code list "消費税率区分" in several places: the grid's DataMap,
' the product lookup and the initial load.
Imports System.Collections.Generic
Imports System.Windows.Forms

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports System.Linq
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class ucl420107H02P01V01_Value_17

    ''' <summary>
    ''' The design-time guard stops the code-master lookup and column setup from running inside the
    ''' designer. In C1FlexGrid, the ComboList "|..." keeps the product-code cell editable and adds
    ''' an ellipsis button, which raises CellButtonClick. The DataMap shows each tax-rate code's
    ''' name in place of its code.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            With m_hsControl
                .Item("shohin_nm") = New List(Of Control) From {frgGrid}
            End With

            m_Controls.Add(Me.chkSelectAll)
            m_Controls.Add(Me.frgGrid)

            Dim col As C1.Win.C1FlexGrid.Column = Nothing
            col = frgGrid.Cols("shohin_cd")
            col.ComboList = "|..."
            '消費税率区分
            Me.frgGrid.Cols("tax_rate_kbn").DataMap = GetComboHash("消費税率区分")
        End If
    End Sub

    ''' <summary>
    ''' 「削除」ボタンをクリックされた場合に、チェックされている行を削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDeleteRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteRow.Click
        'チェックマークが入っている明細は削除
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Me.frgGrid

        ' Walks from the last row down to 1 so that removing a row does not shift the rows still
        ' to be checked. Row 0 is the header and is never removed.
        For i As Integer = grid.Rows.Count - 1 To 1 Step -1
            If grid.Rows(i)("Sel") Is Nothing Then Continue For
            ' Both a Boolean True and the integer 1 count as checked, because other handlers write
            ' 1 or 0 into Sel.
            If grid.Rows(i)("Sel").Equals(True) Or grid.Rows(i)("Sel").Equals(1) Then
                grid.RemoveItem(i)
            End If
        Next i

        ' When the grid is bound to a DataTable, which SetInitData sets up, commits the
        ' removals so the rows are not kept as pending deletions.
        Dim srcTable As DataTable = TryCast(grid.DataSource, DataTable)
        If srcTable IsNot Nothing Then srcTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' 明細行追加後、初期セット
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frgGrid_AfterAddRow(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles frgGrid.AfterAddRow

        ' A new row takes the current select-all state, so a later delete treats it like the
        ' existing rows.
        If chkSelectAll.Checked Then
            'すべてに渡ってSelにチェックを入れる
            frgGrid.Rows(e.Row)("Sel") = 1
        Else
            frgGrid.Rows(e.Row)("Sel") = 0
        End If

        '商品金額(空欄時は0を転記)
        If ReplaceNullValueAsString(frgGrid.Rows(e.Row)("shohin_kingaku"), "") = "" Then
            frgGrid.Rows(e.Row)("shohin_kingaku") = 0
        End If

        '消費税率区分(１件の場合があらかじめ表示)
        If frgGrid.Cols(frgGrid.ColSel).Name <> "tax_rate_kbn" Then
            If ReplaceNullValueAsString(frgGrid.Rows(e.Row)("tax_rate_kbn"), "") = "" Then
                If frgGrid.Cols("tax_rate_kbn").DataMap.Count > 0 Then
                    frgGrid.Rows(e.Row)("tax_rate_kbn") = ReplaceNullValueAsString(frgGrid.Cols("tax_rate_kbn").DataMap.Keys(0), "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品マスタ検索（商品コード）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frgGrid_CellButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles frgGrid.CellButtonClick
        '合計行では以下の処理はしない
        If e.Row < 1 Then Return

        'グリッドセルボタン押下論理
        Select Case e.Col
            '商品コード
            Case 2
                '商品マスタボタン処理
                Dim frmPdtMstSub As SubPdtMstForm = New SubPdtMstForm
                ' mstrow is read only when the dialog returns OK, so on OK it must hold the chosen
                ' product row.
                Dim mstrow As Entity.T070PdtMst.ProductRow = Nothing
                Dim mut As DialogResult
                mut = frmPdtMstSub.showSubDialog(mstrow)
                '商品マスタで選択した場合、商品コード、商品名称、数量、重量、単価の各項目を更新
                If mut = Windows.Forms.DialogResult.OK Then
                    frgGrid.Rows(e.Row)("shohin_cd") = mstrow.shohin_cd
                    frgGrid.Rows(e.Row)("shohin_nm") = mstrow.shohin_nm
                    frgGrid.Rows(e.Row)("shohin_suryo") = mstrow.shohin_suryo
                    frgGrid.Rows(e.Row)("shohin_jyuryo") = mstrow.shohin_jyuryo
                    frgGrid.Rows(e.Row)("shohin_tanka") = mstrow.shohin_tanka
                    ' A product with a blank tax-rate code falls back to the first code of the
                    ' sorted list. This is the same default that SetInitData and AfterAddRow use.
                    If DBHelper.GetString(mstrow.tax_rate_kbn).Trim = "" Then
                        frgGrid.Rows(e.Row)("tax_rate_kbn") = DBHelper.GetString(Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no")).Trim
                    Else
                        frgGrid.Rows(e.Row)("tax_rate_kbn") = DBHelper.GetString(mstrow.tax_rate_kbn).Trim
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' すべて選択するチェックボックスにて選択された場合、grid内の全レコードのSelにチェックを入れる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkSelectAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSelectAll.CheckedChanged
        '画面一覧全行に渡ってチェックボックスを選択にする
        Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = Me.frgGrid

        ' Rows whose Sel is Nothing are skipped. Such rows keep their state when the checkbox
        ' changes and are also ignored by the delete button.
        If chkSelectAll.Checked Then
            For i As Integer = grid.Rows.Count - 1 To 1 Step -1
                If grid.Rows(i)("Sel") Is Nothing Then Continue For
                grid.Rows(i)("Sel") = 1
            Next i
        Else
            For i As Integer = grid.Rows.Count - 1 To 1 Step -1
                If grid.Rows(i)("Sel") Is Nothing Then Continue For
                grid.Rows(i)("Sel") = 0
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Pass False for read-only display. It disables select-all, delete and row adding, and locks
    ''' the product-code and Sel columns. Other columns keep their own editing settings.
    ''' </summary>
    Public Sub SetView(ByVal argEnabled As Boolean)
        '編集不可ならコマンドは消す
        chkSelectAll.Enabled = argEnabled
        btnDeleteRow.Enabled = argEnabled
        frgGrid.AllowAddNew = argEnabled
        frgGrid.Cols("shohin_cd").AllowEditing = argEnabled
        frgGrid.Cols("Sel").AllowEditing = argEnabled
    End Sub


    ''' <summary>
    ''' 明細を取得する
    ''' </summary>
    ''' <history>
    ''' 2011/04/02 Code Review
    ''' </history>
    Public Sub SetInitData(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData)


        '一覧項目データをセット <--Dataform用に変更　★
        '最初に空のテーブル生成
        If argData.Detail IsNot Nothing AndAlso argData.Detail.Count > 0 Then
            ' When Detail is Nothing or empty, nothing runs and the grid keeps whatever DataSource
            ' it had before.
            Dim Det As New EntT070DTplpcPlnTrxHer
            Dim DetGridTable As DataTable = Det.SelectDetailDataTable


            For Each row As Entity.T070DpcPlnTrxBDw In argData.Detail

                ' Each field is copied only when it is not Nothing, so a missing value stays
                ' DBNull in the new row. Sel starts as "0", which means unchecked.
                Dim Newrow As DataRow = DetGridTable.NewRow
                Newrow.Item("Sel") = "0"
                If row.m_Detail.syuyaku_kanri_no IsNot Nothing Then Newrow.Item("syuyaku_kanri_no") = row.m_Detail.syuyaku_kanri_no
                If row.m_Detail.shohin_cd IsNot Nothing Then Newrow.Item("shohin_cd") = row.m_Detail.shohin_cd
                If row.m_Detail.shohin_nm IsNot Nothing Then Newrow.Item("shohin_nm") = row.m_Detail.shohin_nm
                If row.m_Detail.shohin_suryo IsNot Nothing Then Newrow.Item("shohin_suryo") = DBHelper.GetDecimal(row.m_Detail.shohin_suryo)
                If row.m_Detail.shohin_jyuryo IsNot Nothing Then Newrow.Item("shohin_jyuryo") = DBHelper.GetDecimal(row.m_Detail.shohin_jyuryo)
                If row.m_Detail.shohin_tanka IsNot Nothing Then Newrow.Item("shohin_tanka") = DBHelper.GetDecimal(row.m_Detail.shohin_tanka)
                ' A tax-rate value that is present but blank after trimming gets the first code
                ' from the sorted list. For example, "  " trims to "" and becomes that first
                ' code_no. A tax-rate value of Nothing is left as DBNull.
                If row.m_Detail.tax_rate_kbn IsNot Nothing Then
                    '消費税率区分
                    If DBHelper.GetString(row.m_Detail.tax_rate_kbn).Trim <> "" Then
                        Newrow.Item("tax_rate_kbn") = DBHelper.GetString(row.m_Detail.tax_rate_kbn).Trim
                    Else
                        Newrow.Item("tax_rate_kbn") = ReplaceNullValueAsString(Entity.T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no"), "").Trim
                    End If
                End If
                If row.m_Detail.shohin_kingaku IsNot Nothing Then Newrow.Item("shohin_kingaku") = DBHelper.GetDecimal(row.m_Detail.shohin_kingaku) '画面では0固定だがDB型にあわせておく
                If row.m_Detail.shohin_biko01 IsNot Nothing Then Newrow.Item("shohin_biko01") = row.m_Detail.shohin_biko01
                If row.m_Detail.shohin_biko02 IsNot Nothing Then Newrow.Item("shohin_biko02") = row.m_Detail.shohin_biko02
                If row.m_Detail.shohin_biko03 IsNot Nothing Then Newrow.Item("shohin_biko03") = row.m_Detail.shohin_biko03
                If row.m_Detail.shohin_biko04 IsNot Nothing Then Newrow.Item("shohin_biko04") = row.m_Detail.shohin_biko04
                If row.m_Detail.shohin_biko05 IsNot Nothing Then Newrow.Item("shohin_biko05") = row.m_Detail.shohin_biko05
                If row.m_Detail.shohin_biko06 IsNot Nothing Then Newrow.Item("shohin_biko06") = row.m_Detail.shohin_biko06
                If row.m_Detail.shohin_biko07 IsNot Nothing Then Newrow.Item("shohin_biko07") = row.m_Detail.shohin_biko07
                If row.m_Detail.shohin_biko08 IsNot Nothing Then Newrow.Item("shohin_biko08") = row.m_Detail.shohin_biko08
                If row.m_Detail.shohin_biko09 IsNot Nothing Then Newrow.Item("shohin_biko09") = row.m_Detail.shohin_biko09
                If row.m_Detail.shohin_biko10 IsNot Nothing Then Newrow.Item("shohin_biko10") = row.m_Detail.shohin_biko10
                If row.m_Detail.torikomi_syori_kbn IsNot Nothing Then Newrow.Item("torikomi_syori_kbn") = row.m_Detail.torikomi_syori_kbn


                DetGridTable.Rows.Add(Newrow)
            Next

            ' Binding the built table replaces any earlier rows in the grid. The table is also
            ' what btnDeleteRow_Click casts back to commit its removals.
            Me.frgGrid.DataSource = DetGridTable

        End If
    End Sub

    ''' <summary>
    ''' Sets the IME before focus enters the new cell. Product codes use direct (IME off) input,
    ''' product names use Hiragana, and other columns leave the IME unchanged. A negative column
    ''' index, meaning no cell, is ignored.
    ''' </summary>
    Private Sub frgGrid_BeforeRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles frgGrid.BeforeRowColChange
        If e.NewRange.c1 < 0 Then Return
        Select Case Me.frgGrid.Cols(e.NewRange.c1).Name
            Case "shohin_cd"  '商品コード
                Me.frgGrid.ImeMode = Windows.Forms.ImeMode.Off
            Case "shohin_nm"  '商品名称
                Me.frgGrid.ImeMode = Windows.Forms.ImeMode.Hiragana
            Case Else
                Me.frgGrid.ImeMode = Windows.Forms.ImeMode.NoControl
        End Select
    End Sub

    ''' <summary>
    ''' 指定されたコードより、コンボボックス用のHashtableを取得する
    ''' </summary>
    ''' <param name="syscode1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetComboHash(ByVal syscode1 As String) As Dictionary(Of String, String)
        ' An empty dictionary is returned when the code list is Nothing or has no rows.
        Dim rtn As New Dictionary(Of String, String)
        Dim tbl As DataTable

        '該当システムコードを検索
        tbl = Entity.T070CodMst.GetCodeListSort(syscode1)

        If Not tbl Is Nothing AndAlso tbl.Rows.Count > 0 Then

            ' Keys are code_no values after trimming, and values are code_nm values as stored. Two
            ' codes that are equal after trimming, such as "1" and "1 ", make Dictionary.Add
            ' throw. The insertion order follows the sorted rows, which is where the first-key
            ' default in AfterAddRow comes from.
            For Each row As DataRow In tbl.Rows
                'そのまま追加。
                rtn.Add(ReplaceNullValueAsString(row.Item("code_no"), String.Empty).Trim, _
                        ReplaceNullValueAsString(row.Item("code_nm"), String.Empty))
            Next row

        End If

        Return rtn
    End Function

End Class
