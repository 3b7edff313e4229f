' C1.Win.C1FlexGrid の代替（スタンドイン）: セル範囲。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     セル範囲（c1: 左端の列。セルがなければ -1）
    ''' </summary>
    Public Structure CellRange

        Public c1 As Integer

        Public Sub New(ByVal col As Integer)
            c1 = col
        End Sub

    End Structure

End Namespace
