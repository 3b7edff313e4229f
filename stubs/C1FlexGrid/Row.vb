' C1.Win.C1FlexGrid の代替（スタンドイン）: グリッドの 1 行。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     1 行（セルの値を列の名前または番号で読み書きする。空のセルは Nothing）
    ''' </summary>
    Public Class Row

        Private ReadOnly m_Grid As C1FlexGridBase
        ''' <summary>
        ''' Holds only the row number; C1FlexGrid's Row objects move with their row on insert or
        ''' remove.
        ''' </summary>
        Private ReadOnly m_Index As Integer

        Friend Sub New(ByVal grid As C1FlexGridBase, ByVal index As Integer)
            m_Grid = grid
            m_Index = index
        End Sub

        Default Public Property Item(ByVal colName As String) As Object
            Get
                Return m_Grid.GetCellValue(m_Index, colName)
            End Get
            Set(ByVal value As Object)
                m_Grid.SetCellValue(m_Index, colName, value)
            End Set
        End Property

        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return m_Grid.GetCellValue(m_Index, m_Grid.Columns(col).Name)
            End Get
            Set(ByVal value As Object)
                m_Grid.SetCellValue(m_Index, m_Grid.Columns(col).Name, value)
            End Set
        End Property

    End Class

End Namespace
