' C1.Win.C1FlexGrid の代替（スタンドイン）: グリッドの列の集まり。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     列の集まり（名前または番号で引く。列 0 は固定列）
    ''' </summary>
    Public Class ColumnCollection

        Private ReadOnly m_Grid As C1FlexGridBase

        Friend Sub New(ByVal grid As C1FlexGridBase)
            m_Grid = grid
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Dim col As DataGridViewColumn = m_Grid.FindGridColumn(name)
                If col Is Nothing Then Throw New ArgumentException("列がありません: " & name)
                Return Column.GetColumn(m_Grid, col)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return Column.GetColumn(m_Grid, m_Grid.Columns(index))
            End Get
        End Property

    End Class

End Namespace
