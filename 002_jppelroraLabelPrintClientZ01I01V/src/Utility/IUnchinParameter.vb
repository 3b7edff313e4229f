Namespace Utility
    ''' <summary>
    ''' 運賃計算パラメータ
    ''' </summary>
    ''' <remarks>
    ''' ゆうパック（YuPackUnchinParameter）と郵便（YubinUnchinParameter）のパラメータの共通の型。
    ''' UnchinCalculator はパラメータの型でゆうパックと郵便の計算を選ぶ。
    ''' </remarks>
    Public Interface IUnchinParameter
    End Interface
End Namespace
