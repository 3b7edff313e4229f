' C1.Win.C1FlexGrid の代替（スタンドイン）: グリッドの設定に使う列挙型（呼び出される値だけ）。

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    '''     列・行のドラッグ移動（None: 移動させない）
    ''' </summary>
    Public Enum AllowDraggingEnum
        None = 0
    End Enum

    ''' <summary>
    '''     Enter キーの動き（MoveAcrossOut: 右のセルへ進み、行末で次の行、最後のセルでグリッドの外へ出る）
    ''' </summary>
    Public Enum KeyActionEnum
        MoveAcrossOut = 0
    End Enum

    ''' <summary>
    '''     スクロールバーの表示（AlwaysVisible: 常に表示する）
    ''' </summary>
    Public Enum ScrollFlags
        AlwaysVisible = 0
    End Enum

    ''' <summary>
    '''     セルボタン（ComboList "|..."）の表示（Always: すべての行に常に表示する）
    ''' </summary>
    Public Enum ShowButtonsEnum
        Always = 0
    End Enum

End Namespace
