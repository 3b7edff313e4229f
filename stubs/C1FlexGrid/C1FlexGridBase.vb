' C1.Win.C1FlexGrid の代替（スタンドイン）: DataGridView の上に作ったグリッドの本体（行・列・セルの値、DataTable との連結、行の追加）。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     グリッドの本体
    ''' </summary>
    ''' <remarks>
    '''     番号の数え方は元のグリッドに合わせる。行 0 は見出し行で、データ行は 1 から
    '''     （DataGridView の行 i - 1）。列 0 は固定列で、列の番号は DataGridView の列番号と同じ。
    '''     行の値は列の名前（Name）で読み書きする。
    '''     DataSource に DataTable を入れると、その行を 1 行ずつ表示し（DataGridView 自身の連結は使わない）、
    '''     セルの値と DataTable の行の同名の列（大文字小文字は区別しない）を互いに写す。
    '''     AllowAddNew のときは末尾に入力用の空行を置き、利用者がそこへ書き込むと DataTable に
    '''     行を加えて AfterAddRow を起こす。空行は DataTable には入らない。
    ''' </remarks>
    Public Class C1FlexGridBase
        Inherits DataGridView

        ''' <summary>利用者が入力用の空行へ書き込み、行が加わった後（e.Row: その行）</summary>
        Public Event AfterAddRow As RowColEventHandler

        ' 入力用の空行の目印（DataGridViewRow.Tag）。データ行の Tag は DataTable の行
        Private Shared ReadOnly s_NewRowTag As New Object

        Private ReadOnly m_Rows As RowCollection
        Private ReadOnly m_Cols As ColumnCollection
        Private m_DataSource As Object
        Private m_Table As DataTable
        Private m_AllowAddNew As Boolean
        Private m_Syncing As Boolean

        Public Sub New()
            MyBase.New()
            m_Rows = New RowCollection(Me)
            m_Cols = New ColumnCollection(Me)
            Me.RowHeadersVisible = False
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False
            Me.AutoGenerateColumns = False
            Me.MultiSelect = False
            Me.SelectionMode = DataGridViewSelectionMode.CellSelect
        End Sub

        ''' <summary>
        '''     連結するデータ（DataTable）。入れ直すと行を読み直す
        ''' </summary>
        Public Shadows Property DataSource() As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                ' Only a DataTable is bound here. A DataView or any other list is kept but leaves
                ' the grid with no data rows, although the library grid can bind to those sources
                ' too.
                m_DataSource = value
                m_Table = TryCast(value, DataTable)
                If m_Table IsNot Nothing Then
                    For Each col As DataGridViewColumn In MyBase.Columns
                        Dim chk As DataGridViewCheckBoxColumn = TryCast(col, DataGridViewCheckBoxColumn)
                        Dim dataCol As DataColumn = FindDataColumn(m_Table, col.Name)
                        If chk Is Nothing OrElse dataCol Is Nothing Then Continue For
                        If dataCol.DataType Is GetType(Boolean) Then
                            chk.TrueValue = True
                            chk.FalseValue = False
                        Else
                            chk.TrueValue = Convert.ChangeType(1, dataCol.DataType)
                            chk.FalseValue = Convert.ChangeType(0, dataCol.DataType)
                        End If
                    Next
                End If
                ' Rows are read from the table only at this point. Rows added to the DataTable or
                ' removed from it in code afterwards do not appear until DataSource is assigned
                ' again. The library grid follows changes in its data source as they happen.
                ReloadRows()
            End Set
        End Property

        ''' <summary>
        '''     入力用の空行を置いて行の追加を許すか
        ''' </summary>
        Public Property AllowAddNew() As Boolean
            Get
                Return m_AllowAddNew
            End Get
            Set(ByVal value As Boolean)
                m_AllowAddNew = value
                EnsureNewRow()
            End Set
        End Property

        ''' <summary>
        '''     行（行 0 は見出し行。行の追加を許すときは末尾の入力用の空行も数える）
        ''' </summary>
        Public Shadows ReadOnly Property Rows() As RowCollection
            Get
                Return m_Rows
            End Get
        End Property

        ''' <summary>
        '''     列（名前または番号で引く）
        ''' </summary>
        Public ReadOnly Property Cols() As ColumnCollection
            Get
                Return m_Cols
            End Get
        End Property

        ''' <summary>
        '''     セルの値
        ''' </summary>
        Default Public Shadows Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return m_Rows(row)(col)
            End Get
            Set(ByVal value As Object)
                m_Rows(row)(col) = value
            End Set
        End Property

        ''' <summary>
        '''     選択中の列（セルがなければ -1）
        ''' </summary>
        Public ReadOnly Property ColSel() As Integer
            Get
                If Me.CurrentCell Is Nothing Then Return -1
                Return Me.CurrentCell.ColumnIndex
            End Get
        End Property

        ''' <summary>
        '''     行を削除する（連結中は DataTable の行も削除する。入力用の空行は削除しない）
        ''' </summary>
        Public Sub RemoveItem(ByVal index As Integer)
            Dim gridRow As DataGridViewRow = MyBase.Rows(index - 1)
            If gridRow.Tag Is s_NewRowTag Then Return
            Dim dataRow As DataRow = TryCast(gridRow.Tag, DataRow)
            MyBase.Rows.Remove(gridRow)
            If dataRow IsNot Nothing Then dataRow.Delete()
        End Sub

#Region "行の表示と DataTable への書き戻し"

        ''' <summary>DataGridView の行（見出し行を数えない）</summary>
        Friend ReadOnly Property GridRows() As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        ''' <summary>入力用の空行か</summary>
        Friend Shared Function IsNewRow(ByVal gridRow As DataGridViewRow) As Boolean
            Return gridRow.Tag Is s_NewRowTag
        End Function

        ''' <summary>DataTable の行をすべて表示し直す</summary>
        Private Sub ReloadRows()
            If Me.IsCurrentCellInEditMode Then Me.CancelEdit()
            m_Syncing = True
            Try
                Me.CurrentCell = Nothing
                MyBase.Rows.Clear()
                If m_Table IsNot Nothing AndAlso MyBase.Columns.Count > 0 Then
                    For Each dataRow As DataRow In m_Table.Rows
                        If dataRow.RowState = DataRowState.Deleted Then Continue For
                        Dim gridRow As DataGridViewRow = MyBase.Rows(MyBase.Rows.Add())
                        gridRow.Tag = dataRow
                        For Each col As DataGridViewColumn In MyBase.Columns
                            ShowDataValue(gridRow, col)
                        Next
                    Next
                End If
            Finally
                m_Syncing = False
            End Try
            EnsureNewRow()
        End Sub

        ''' <summary>行の追加を許すなら末尾に入力用の空行を置く（許さないなら取り除く）</summary>
        Private Sub EnsureNewRow()
            Dim last As DataGridViewRow = Nothing
            If MyBase.Rows.Count > 0 Then last = MyBase.Rows(MyBase.Rows.Count - 1)
            m_Syncing = True
            Try
                If m_AllowAddNew Then
                    If MyBase.Columns.Count > 0 AndAlso (last Is Nothing OrElse last.Tag IsNot s_NewRowTag) Then
                        MyBase.Rows(MyBase.Rows.Add()).Tag = s_NewRowTag
                    End If
                ElseIf last IsNot Nothing AndAlso last.Tag Is s_NewRowTag Then
                    MyBase.Rows.Remove(last)
                End If
            Finally
                m_Syncing = False
            End Try
        End Sub

        ''' <summary>DataTable の行の値をセルに表示する</summary>
        Private Sub ShowDataValue(ByVal gridRow As DataGridViewRow, ByVal col As DataGridViewColumn)
            Dim dataRow As DataRow = TryCast(gridRow.Tag, DataRow)
            If dataRow Is Nothing OrElse dataRow.RowState = DataRowState.Deleted Then Return
            Dim dataCol As DataColumn = FindDataColumn(dataRow.Table, col.Name)
            If dataCol Is Nothing Then Return
            Dim value As Object = dataRow(dataCol)
            Dim wasSyncing As Boolean = m_Syncing
            m_Syncing = True
            Try
                gridRow.Cells(col.Index).Value = Column.GetColumn(Me, col).ToDisplay(If(IsDBNull(value), Nothing, value))
            Finally
                m_Syncing = wasSyncing
            End Try
        End Sub

        ''' <summary>利用者の入力したセルの値を DataTable へ写す（入力用の空行なら行を加える）</summary>
        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If m_Syncing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim gridRow As DataGridViewRow = MyBase.Rows(e.RowIndex)
            Dim col As DataGridViewColumn = MyBase.Columns(e.ColumnIndex)
            Dim value As Object = Column.GetColumn(Me, col).ToKey(gridRow.Cells(e.ColumnIndex).Value)

            If gridRow.Tag Is s_NewRowTag Then
                If value Is Nothing OrElse value.ToString() = String.Empty Then Return
                ' 新しい行を書き始めた
                gridRow.Tag = Nothing
                If m_Table IsNot Nothing Then
                    Dim dataRow As DataRow = m_Table.NewRow()
                    gridRow.Tag = dataRow
                    If Not WriteDataValue(dataRow, col.Name, value) Then
                        gridRow.Tag = s_NewRowTag
                        ClearCell(gridRow, col)
                        Return
                    End If
                    m_Table.Rows.Add(dataRow)
                    ShowDataValue(gridRow, col)
                End If
                EnsureNewRow()
                RaiseEvent AfterAddRow(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex))
                Return
            End If

            Dim target As DataRow = TryCast(gridRow.Tag, DataRow)
            If target Is Nothing Then Return
            WriteDataValue(target, col.Name, value)
            ShowDataValue(gridRow, col)
        End Sub

        ''' <summary>DataTable の行の同名の列へ書く（空は DBNull）。型の合わない値は書かず False を返す</summary>
        Private Shared Function WriteDataValue(ByVal dataRow As DataRow, ByVal name As String, ByVal value As Object) As Boolean
            Dim dataCol As DataColumn = FindDataColumn(dataRow.Table, name)
            If dataCol Is Nothing Then Return True
            Try
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = String.Empty) Then
                    dataRow(dataCol) = DBNull.Value
                Else
                    dataRow(dataCol) = value
                End If
                Return True
            Catch ex As ArgumentException
                Return False
            End Try
        End Function

        Private Sub ClearCell(ByVal gridRow As DataGridViewRow, ByVal col As DataGridViewColumn)
            m_Syncing = True
            Try
                gridRow.Cells(col.Index).Value = Nothing
            Finally
                m_Syncing = False
            End Try
        End Sub

#End Region

#Region "Rows / Row から使う読み書き"

        ''' <summary>行の本数（見出し行を含む）</summary>
        Friend Function GetRowCount() As Integer
            Return MyBase.Rows.Count + 1
        End Function

        ''' <summary>行の本数を変える（連結していないときだけ。見出し行を含めた数）</summary>
        Friend Sub SetRowCount(ByVal count As Integer)
            If m_Table IsNot Nothing OrElse MyBase.Columns.Count = 0 Then Return
            Dim newRow As Integer = If(m_AllowAddNew, 1, 0)
            Dim dataRows As Integer = Math.Max(count - 1 - newRow, 0)
            m_Syncing = True
            Try
                While MyBase.Rows.Count - newRow > dataRows
                    MyBase.Rows.RemoveAt(MyBase.Rows.Count - newRow - 1)
                End While
                While MyBase.Rows.Count - newRow < dataRows
                    MyBase.Rows.Insert(MyBase.Rows.Count - newRow, 1)
                End While
            Finally
                m_Syncing = False
            End Try
        End Sub

        ''' <summary>セルの値を読む（空は Nothing）</summary>
        Friend Function GetCellValue(ByVal row As Integer, ByVal name As String) As Object
            Dim col As DataGridViewColumn = FindGridColumn(name)
            If row = 0 Then
                If col Is Nothing Then Throw New ArgumentException("列がありません: " & name)
                Return col.HeaderText
            End If
            Dim gridRow As DataGridViewRow = MyBase.Rows(row - 1)
            If gridRow.Tag Is s_NewRowTag Then Return Nothing
            Dim dataRow As DataRow = TryCast(gridRow.Tag, DataRow)
            Dim dataCol As DataColumn = Nothing
            If dataRow IsNot Nothing Then dataCol = FindDataColumn(dataRow.Table, name)
            Dim value As Object
            If dataCol IsNot Nothing Then
                value = dataRow(dataCol)
            ElseIf col IsNot Nothing Then
                value = gridRow.Cells(col.Index).Value
            Else
                Throw New ArgumentException("列がありません: " & name)
            End If
            If IsDBNull(value) Then Return Nothing
            Return value
        End Function

        ''' <summary>セルへ値を書く（入力用の空行へ書くと行が加わる）</summary>
        Friend Sub SetCellValue(ByVal row As Integer, ByVal name As String, ByVal value As Object)
            Dim col As DataGridViewColumn = FindGridColumn(name)
            If row = 0 Then
                If col Is Nothing Then Throw New ArgumentException("列がありません: " & name)
                col.HeaderText = If(value Is Nothing, String.Empty, value.ToString())
                Return
            End If
            Dim gridRow As DataGridViewRow = MyBase.Rows(row - 1)
            Dim dataRow As DataRow = TryCast(gridRow.Tag, DataRow)
            If dataRow IsNot Nothing AndAlso FindDataColumn(dataRow.Table, name) IsNot Nothing Then
                dataRow(FindDataColumn(dataRow.Table, name)) = If(value Is Nothing, DBNull.Value, value)
                If col IsNot Nothing Then ShowDataValue(gridRow, col)
                Return
            End If
            If col Is Nothing Then Throw New ArgumentException("列がありません: " & name)
            ' 入力用の空行では OnCellValueChanged が行を加える
            gridRow.Cells(col.Index).Value = value
        End Sub

        ''' <summary>名前でグリッドの列を探す（大文字小文字は区別しない）</summary>
        Friend Function FindGridColumn(ByVal name As String) As DataGridViewColumn
            For Each col As DataGridViewColumn In MyBase.Columns
                If String.Equals(col.Name, name, StringComparison.OrdinalIgnoreCase) Then Return col
            Next
            Return Nothing
        End Function

        Private Shared Function FindDataColumn(ByVal table As DataTable, ByVal name As String) As DataColumn
            If String.IsNullOrEmpty(name) Then Return Nothing
            For Each dataCol As DataColumn In table.Columns
                If String.Equals(dataCol.ColumnName, name, StringComparison.OrdinalIgnoreCase) Then Return dataCol
            Next
            Return Nothing
        End Function

#End Region

    End Class

End Namespace
