' C1.Win.C1FlexGrid の代替（スタンドイン）: グリッドの行の集まり。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     行の集まり（行 0 は見出し行。行の追加を許すときは、末尾の入力用の空行も数える）
    ''' </summary>
    Public Class RowCollection

        Private ReadOnly m_Grid As C1FlexGridBase

        Friend Sub New(ByVal grid As C1FlexGridBase)
            m_Grid = grid
        End Sub

        ''' <summary>
        '''     行の本数（見出し行を含む）
        ''' </summary>
        Public Property Count() As Integer
            Get
                Return m_Grid.GetRowCount()
            End Get
            Set(ByVal value As Integer)
                m_Grid.SetRowCount(value)
            End Set
        End Property

        ''' <summary>
        '''     行の高さ（ピクセル）
        ''' </summary>
        Public Property DefaultSize() As Integer
            Get
                Return m_Grid.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                m_Grid.RowTemplate.Height = value
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                If index < 0 OrElse index >= Count Then Throw New ArgumentOutOfRangeException("index")
                ' A new Row on every access; C1FlexGrid returns the same stored Row each time.
                Return New Row(m_Grid, index)
            End Get
        End Property

    End Class

End Namespace
