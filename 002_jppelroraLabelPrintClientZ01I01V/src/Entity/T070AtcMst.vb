Namespace Entity

    ''' <summary>
    ''' 記事マスタクラス
    ''' </summary>
    ''' <remarks>
    ''' 記事（品名などに使う定型文）。持ち主は CommonKiji で決まる（0 はログインユーザー、1 はログイングループ）。
    ''' </remarks>
    Public Class T070AtcMst

        ''' <summary>
        ''' 記事1件
        ''' </summary>
        Public Structure ProductRow
            Public kiji_cd As String
            Public kiji_nm As String
        End Structure

    End Class
End Namespace
