' C1.Win.C1FlexGrid の代替（スタンドイン）: グリッドの 1 列。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     1 列
    ''' </summary>
    ''' <remarks>
    '''     DataMap（コード→名称）を設定すると、その列はコードを名称で表示し、名称の一覧から選ぶ列になる（データにはコードを書く）。
    '''     ComboList が "..." で終わる（"|..." など）と、各行のセルにボタンが出て、
    '''     押すとグリッドの CellButtonClick が起きる。
    ''' </remarks>
    Public Class Column

        Private ReadOnly m_Grid As C1FlexGridBase
        Private m_Col As DataGridViewColumn
        Private m_DataMap As IDictionary(Of String, String)
        Private m_ComboList As String = String.Empty

        Private Sub New(ByVal grid As C1FlexGridBase, ByVal col As DataGridViewColumn)
            m_Grid = grid
            m_Col = col
            col.Tag = Me
        End Sub

        ''' <summary>DataGridView の列に付いている列を返す（なければ付ける）</summary>
        Friend Shared Function GetColumn(ByVal grid As C1FlexGridBase, ByVal col As DataGridViewColumn) As Column
            Dim c1col As Column = TryCast(col.Tag, Column)
            If c1col Is Nothing Then c1col = New Column(grid, col)
            Return c1col
        End Function

        Public Property Name() As String
            Get
                Return m_Col.Name
            End Get
            Set(ByVal value As String)
                m_Col.Name = value
            End Set
        End Property

        ''' <summary>
        '''     編集できるか
        ''' </summary>
        Public Property AllowEditing() As Boolean
            Get
                Return Not m_Col.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_Col.ReadOnly = Not value
            End Set
        End Property

        ''' <summary>
        '''     コード→名称の対応（設定すると一覧から選ぶ列になる）
        ''' </summary>
        Public Property DataMap() As IDictionary(Of String, String)
            Get
                Return m_DataMap
            End Get
            Set(ByVal value As IDictionary(Of String, String))
                m_DataMap = value
                If value IsNot Nothing Then ShowAsList()
            End Set
        End Property

        ''' <summary>
        '''     セルの選択肢（"..." で終わるとセルボタンを出す）
        ''' </summary>
        Public Property ComboList() As String
            Get
                Return m_ComboList
            End Get
            Set(ByVal value As String)
                m_ComboList = If(value, String.Empty)
                If m_Col.DataGridView IsNot Nothing Then m_Grid.InvalidateColumn(m_Col.Index)
            End Set
        End Property

        ''' <summary>セルボタンを出す列か</summary>
        Friend ReadOnly Property HasCellButton() As Boolean
            Get
                Return m_ComboList.EndsWith("...")
            End Get
        End Property

        ''' <summary>表示する値（DataMap があればコードを名称に）</summary>
        Friend Function ToDisplay(ByVal value As Object) As Object
            If m_DataMap Is Nothing OrElse value Is Nothing Then Return value
            ' Cell values are matched by their ToString against string keys, so the number 1 finds
            ' the key "1"; C1FlexGrid's DataMap is a non-generic IDictionary looked up by the
            ' value itself.
            If m_DataMap.ContainsKey(value.ToString()) Then Return m_DataMap(value.ToString())
            Return value
        End Function

        ''' <summary>データに書く値（DataMap があれば名称をコードに）</summary>
        Friend Function ToKey(ByVal value As Object) As Object
            If m_DataMap Is Nothing OrElse value Is Nothing Then Return value
            For Each pair As KeyValuePair(Of String, String) In m_DataMap
                If pair.Value = value.ToString() Then Return pair.Key
            Next
            Return value
        End Function

        ''' <summary>DataMap の名称を一覧に持つ列へ入れ替える（セルには名称を表示する）</summary>
        Private Sub ShowAsList()
            Dim combo As DataGridViewComboBoxColumn = TryCast(m_Col, DataGridViewComboBoxColumn)
            If combo Is Nothing Then
                combo = New DataGridViewComboBoxColumn
                combo.Name = m_Col.Name
                combo.HeaderText = m_Col.HeaderText
                combo.Width = m_Col.Width
                combo.ReadOnly = m_Col.ReadOnly
                combo.Visible = m_Col.Visible
                combo.DefaultCellStyle = m_Col.DefaultCellStyle.Clone()
                combo.SortMode = DataGridViewColumnSortMode.NotSortable
                combo.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                combo.Tag = Me
                Dim index As Integer = m_Col.Index
                ' Unlike C1FlexGrid, where a DataMap only changes how the same column shows and
                ' edits values, this stub puts a new combo-box column at the same index with the
                ' listed settings copied, so the DataGridViewColumn behind this Column changes.
                m_Grid.Columns.RemoveAt(index)
                m_Grid.Columns.Insert(index, combo)
                m_Col = combo
            End If
            combo.Items.Clear()
            For Each pair As KeyValuePair(Of String, String) In m_DataMap
                combo.Items.Add(pair.Value)
            Next
            ' 表示中の行を名称で表示し直す
            m_Grid.DataSource = m_Grid.DataSource
        End Sub

    End Class

End Namespace
