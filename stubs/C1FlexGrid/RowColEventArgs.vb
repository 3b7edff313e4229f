' C1.Win.C1FlexGrid の代替（スタンドイン）: 行・列を渡すイベント引数（AfterAddRow、CellButtonClick）。

Namespace C1.Win.C1FlexGrid

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)

    ''' <summary>
    '''     行・列の番号（行 0 は見出し行、列 0 は固定列）
    ''' </summary>
    Public Class RowColEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Unlike C1FlexGrid's RowColEventArgs, there is no Cancel property.
        ''' </summary>
        Private ReadOnly m_Row As Integer
        Private ReadOnly m_Col As Integer

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            m_Row = row
            m_Col = col
        End Sub

        Public ReadOnly Property Row() As Integer
            Get
                Return m_Row
            End Get
        End Property

        Public ReadOnly Property Col() As Integer
            Get
                Return m_Col
            End Get
        End Property

    End Class

End Namespace
