Namespace Utility
    ''' <summary>
    ''' 運賃計算結果
    ''' </summary>
    ''' <remarks>
    ''' ゆうパック（YuPackUnchinResult）と郵便（YubinUnchinResult）の結果の共通の型。
    ''' 金額は結果の型ごとに持つ。
    ''' </remarks>
    Public Interface IUnchinResult
        ''' <summary>
        ''' 計算結果（True：運賃を計算できた　False：計算できない。金額はすべて0）
        ''' </summary>
        Property Result() As Boolean
    End Interface
End Namespace
