' C1.Win.C1FlexGrid の代替（スタンドイン）: セル範囲を渡すイベント引数（BeforeRowColChange）。

Namespace C1.Win.C1FlexGrid

    Public Delegate Sub RangeEventHandler(ByVal sender As Object, ByVal e As RangeEventArgs)

    ''' <summary>
    '''     移動先のセル範囲
    ''' </summary>
    Public Class RangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' No OldRange or Cancel here, unlike C1FlexGrid.
        ''' </summary>
        Private ReadOnly m_NewRange As CellRange

        Public Sub New(ByVal newRange As CellRange)
            m_NewRange = newRange
        End Sub

        Public ReadOnly Property NewRange() As CellRange
            Get
                Return m_NewRange
            End Get
        End Property

    End Class

End Namespace
